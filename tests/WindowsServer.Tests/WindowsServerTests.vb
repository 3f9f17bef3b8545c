' The Windows module's jobs, each through MMP.Request as the web dispatch calls it (late-bound,
' the server first in Args), against the Windows server stand-in on a fresh copy of its data.
Public Class WindowsServerTests
    ''' <summary>
    ''' Passed as the first part of Args in every request and also part of the caller name Request
    ''' sends.
    ''' </summary>
    Private Const Server As String = "WINSRV1"
    ''' <summary>
    ''' A new temporary file per test instance, so each test changes only its own copy of the data.
    ''' </summary>
    Private ReadOnly Data As String = Path.GetTempFileName()

    Public Sub New()
        ' Overwrite is needed because GetTempFileName has already created the file empty;
        ' WINDOWSHOST_DATA then names this copy.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data/WindowsHost.xml"), Data, True)
        Environment.SetEnvironmentVariable("WINDOWSHOST_DATA", Data)
    End Sub

    Private Function Request(ByVal Action As String, ByVal Args As String, Optional ByVal Form As NameValueCollection = Nothing) As String
        ' Typing the module as Object makes the call bind late, by name, as the web dispatch does;
        ' a new module object is made for every call.
        Dim Host As Object = New Global.WindowsServer.MMP
        ' The fourth argument is the signed-in caller, and the log-off test later looks for this
        ' name.
        Return Host.Request(Action, Args, Form, "WINSRV1\Administrator")
    End Function

    ''' <summary>
    ''' Arguments are read in pairs of name then value; setting by index means a repeated name keeps
    ''' its last value.
    ''' </summary>
    Private Function Posted(ByVal ParamArray Pairs As String()) As NameValueCollection
        Dim Form As New NameValueCollection
        For i As Integer = 0 To Pairs.Length - 1 Step 2
            Form(Pairs(i)) = Pairs(i + 1)
        Next
        Return Form
    End Function

    ' The stand-in's saved state: the data file's elements of one name.
    Private Function Stored(ByVal Name As String) As IEnumerable(Of XElement)
        ' The file is loaded again on each call, so the result reflects what the module saved
        ' after the last request; Descendants matches at any depth.
        Return XDocument.Load(Data).Descendants(Name)
    End Function

    Private Function Attribute(ByVal Element As XElement, ByVal Name As String) As String
        ' CStr on an absent attribute gives Nothing instead of throwing, so an element without the
        ' attribute just fails a comparison.
        Return CStr(Element.Attribute(Name))
    End Function

    <Fact>
    Public Sub MenuListsTheGroupsAndAnOperationMissingInputsAsksForThem()
        Dim Menu As String = Request("Default", Server)
        Assert.Contains("Server Settings", Menu)
        Assert.Contains("Print Jobs", Menu)
        ' In this menu the query separators are written as &amp;.
        Assert.Contains("IAM.aspx?MMP=Windows Server&amp;Action=Service_Start&amp;Args=WINSRV1", Menu)
        ' With no service name in Args or the form, the action answers with a form that asks for
        ' ServiceName and posts back to itself.
        Dim Form As String = Request("Service_Start", Server)
        Assert.Contains("name='ServiceName'", Form)
        Assert.Contains("<input type='hidden' name='Action' value='Service_Start'>", Form)
    End Sub

    <Fact>
    Public Sub ServerSettingsAreReadAndTheStartupDelayWritten()
        Assert.Contains(">30<", Request("ServerConfig_ServerStartupDelay", Server))
        ' A request without a form reads the delay and one with NewValue writes it, so the read
        ' that follows shows 45 instead of 30.
        Request("ServerConfig_ServerStartupDelay", Server, Posted("NewValue", "45"))
        Assert.Contains(">45<", Request("ServerConfig_ServerStartupDelay", Server))
        Assert.Contains("avtray.exe", Request("ServerConfig_ServerStartupCommands", Server))
        Assert.Contains("Normal boot", Request("ServerConfig_ServerStartupOptions", Server))
        Assert.Contains("Z:", Request("ServerConfig_BootConfiguration", Server))
        Assert.Contains("MEMORY.DMP", Request("ServerConfig_RecoveryOptions", Server))
        Dim Hotfixes As String = Request("ServerConfig_InstalledHotfixes", Server)
        Assert.Contains("KB925902", Hotfixes)
        Assert.Contains("KB931784", Hotfixes)
        Assert.Contains("Backup Corp", Request("ServerConfig_InstalledSoftware", Server))
        Assert.Contains("Standalone Server", Request("ServerConfig_SystemRole", Server))
        Assert.Contains("5.2.3790", Request("ServerConfig_OSVersion", Server))
    End Sub

    <Fact>
    Public Sub AnUnknownServerGivesTheErrorPage()
        Dim Page As String = Request("ServerConfig_ServerStartupDelay", "NOSUCHSERVER")
        Assert.Contains("<i>Error</i>", Page)
        Assert.Contains("The RPC server is unavailable.", Page)
        ' The error page also names the action that failed.
        Assert.Contains("ServerConfig_ServerStartupDelay", Page)
    End Sub

    <Fact>
    Public Sub ServicesAreListedStartedStoppedAndTheirPasswordChanged()
        Dim List As String = Request("Service_Enumerate", Server)
        Assert.Contains("Print Spooler", List)
        Assert.Contains("Backup Agent", List)
        ' Start takes the service from the posted form, while Stop, Status and ChangePassword take
        ' it from Args.
        Request("Service_Start", Server, Posted("ServiceName", "BackupAgent"))
        Assert.Contains("Running", Request("Service_Status", Server & "|BackupAgent"))
        Request("Service_Stop", Server & "|Spooler")
        Assert.Contains("Stopped", Request("Service_Status", Server & "|Spooler"))
        Request("Service_ChangePassword", Server & "|BackupAgent|n3w")
        Assert.Equal("n3w", Attribute(Stored("Win32_Service").First(Function(s) Attribute(s, "Name") = "BackupAgent"), "StartPassword"))
    End Sub

    <Fact>
    Public Sub ProcessesAreCreatedReprioritisedTerminatedAndACommandRuns()
        Request("Process_Create", Server & "|C:\WINDOWS\notepad.exe")
        ' The new process is found in the saved data so that its ProcessId can be passed to the
        ' terminate.
        Dim Created As XElement = Stored("Win32_Process").First(Function(p) Attribute(p, "Name") = "notepad.exe")
        Assert.Contains("notepad.exe", Request("Process_Enumerate", Server))
        ' Posting Priority 0 for process 1320 stores 13 as its Priority.
        Request("Process_ChangePriority", Server, Posted("Process", "1320", "Priority", "0"))
        Assert.Equal("13", Attribute(Stored("Win32_Process").First(Function(p) Attribute(p, "ProcessId") = "1320"), "Priority"))
        Request("Process_Terminate", Server & "|" & Attribute(Created, "ProcessId"))
        Assert.DoesNotContain("notepad.exe", Request("Process_Enumerate", Server))
        Assert.Contains("hello from the server", Request("Command_Operate", Server & "|echo hello from the server"))
    End Sub

    <Fact>
    Public Sub NetworkSettingsAreShownAndChanged()
        Assert.Contains("00:0C:29:3A:1B:02", Request("Network_AdapterConfiguration", Server))
        Assert.DoesNotContain("RAS Async", Request("Network_AdapterConfiguration", Server))
        ' The static settings name their adapter by a posted DeviceID of 2, while the DHCP
        ' requests below name adapter 1 in Args.
        Request("Network_EnableStatic", Server, Posted("IPAddress", "10.0.0.99", "SubnetMask", "255.0.0.0", "Gateway", "10.0.0.254", "DeviceID", "2"))
        Dim Config As String = Request("Network_IPConfiguration", Server)
        Assert.Contains("10.0.0.99", Config)
        Assert.Contains("10.0.0.254", Config)
        Request("Network_EnableDHCP", Server & "|1")
        Request("Network_RenewDHCP", Server & "|1")
        ' The first stored adapter is checked: DHCP is on, and its lease start begins with today's
        ' date in yyyyMMdd form.
        Dim First As XElement = Stored("Win32_NetworkAdapterConfiguration").First()
        Assert.Equal("True", Attribute(First, "DHCPEnabled"))
        Assert.StartsWith(Now.ToString("yyyyMMdd"), Attribute(First, "DHCPLeaseObtained"))
        Assert.Contains("192.168.1.1", Request("Network_IP4RouteTable", Server))
        Assert.Contains("172.17.0.0", Request("Network_IP4PersistentRouteTable", Server))
    End Sub

    <Fact>
    Public Sub ALeaseDateReadsTheSameUnderADayFirstCulture()
        ' The thread's culture is saved and put back in Finally, so a failed assertion does not
        ' leave en-GB for later work on the thread.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ' The second adapter's lease runs from 2 to 10 January 2024, shown day first.
            Dim Config As String = Request("Network_IPConfiguration", Server)
            ' Under en-GB the day is written before the month, so these strings match only
            ' day-first output.
            Assert.Contains("02/01/2024 08:00:00", Config)
            Assert.Contains("10/01/2024 08:00:00", Config)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub CreatesThatTheServerRefusesGiveTheErrorPage()
        ' A program in no folder of the server, a share name in use, an hour of one digit.
        Assert.Contains("Win32_Process.Create failed.", Request("Process_Create", Server & "|C:\Tools\report.exe"))
        ' Each refusal message names the class and its Create method, the call that failed.
        Assert.Contains("Win32_Share.Create failed.", Request("Share_Create", Server,
            Posted("SharePath", "D:\Data\Reports", "ShareName", "Data", "MaxConnections", "", "ShareDescription", "Reports")))
        Assert.Contains("Win32_ScheduledJob.Create failed.", Request("Task_Create", Server,
            Posted("Command", "cleanup.cmd", "DaysOfWeek", "1", "HH", "7", "MM", "15")))
    End Sub

    <Fact>
    Public Sub HardwareIsListedAndAVolumeRenamed()
        Dim Volumes As String = Request("Hardware_Volume_Enumerate", Server)
        Assert.Contains("SYSTEM", Volumes)
        Assert.Contains("Fixed hard disk", Volumes)
        Assert.DoesNotContain("E:", Volumes)
        ' The volume is picked by the DeviceID D: in the posted form, and the next list shows its
        ' new label.
        Request("Hardware_Volume_ChangeName", Server, Posted("DeviceID", "D:", "VolumeName", "ARCHIVE"))
        Assert.Contains("ARCHIVE", Request("Hardware_Volume_Enumerate", Server))
        Dim Memory As String = Request("Hardware_Memory_Enumerate", Server)
        Assert.Contains("Single-bit ECC", Memory)
        Assert.Contains("PCI add-on card", Memory)
        Assert.Contains("D:\pagefile.sys", Request("Hardware_PageFile_Enumerate", Server))
    End Sub

    <Fact>
    Public Sub GroupsAreCreatedDescribedGivenMembersAndDeleted()
        ' Name and description come from Args, split on the bars.
        Request("Group_Create", Server & "|Auditors|Reads the logs")
        Assert.Contains("Auditors", Request("Group_Enumerate", Server))
        ' The group is named in lower case here and the stored Auditors still changes, so the
        ' group is matched regardless of case.
        Request("Group_Description", Server & "|auditors|Reads every log")
        Assert.Equal("Reads every log", Attribute(Stored("Group").First(Function(g) Attribute(g, "Name") = "Auditors"), "Description"))
        Request("Group_AddUser", Server & "|Auditors|backup")
        Request("Group_AddUser", Server & "|Auditors|Guest")
        Dim Members As String = Request("Group_EnumerateGroupMembers", Server & "|Auditors")
        Assert.Contains("backup", Members)
        Assert.Contains("Guest", Members)
        Request("Group_RemoveUser", Server & "|Auditors|Guest")
        Assert.DoesNotContain("Guest", Request("Group_EnumerateGroupMembers", Server & "|Auditors"))
        ' A user the server lacks gives an error message in the page, not an exception.
        Assert.Contains("The user name could not be found.", Request("Group_AddUser", Server & "|Auditors|nobody"))
        Request("Group_Delete", Server & "|Auditors")
        Assert.DoesNotContain("Auditors", Request("Group_Enumerate", Server))
    End Sub

    <Fact>
    Public Sub UsersAreCreatedWithFlagsChangedAndDeleted()
        ' Every field is posted, with the flags given as the strings True and False.
        Request("User_Create", Server, Posted("UserName", "jdoe", "Password", "pw1", "FullName", "Jane Doe", "Description", "Clerk",
            "UserMustChangePassword", "True", "UserCannotChangePassword", "True", "PasswordNeverExpires", "True", "AccountIsDisabled", "False"))
        Assert.Contains("jdoe", Request("User_Enumerate", Server))
        Dim Properties As String = Request("User_Properties", Server & "|jdoe")
        Assert.Contains("Jane Doe", Properties)
        Dim Flags As Integer = CInt(Attribute(Stored("User").First(Function(u) Attribute(u, "Name") = "jdoe"), "UserFlags"))
        ' The mask keeps four bits and the expected value holds three of them, so those three must
        ' be set and bit 2 clear; other bits of UserFlags are ignored.
        Assert.Equal(&H800000 Or &H10000 Or &H40, Flags And (&H800000 Or &H10000 Or &H40 Or 2))
        ' True as the third Args part disables the account, and the status page then shows True.
        Request("User_DisableAccount", Server & "|jdoe|True")
        Assert.Contains("True", Request("User_IsAccountDisabled", Server & "|jdoe"))
        ' Membership is given through the group action and read back from the user's side.
        Request("Group_AddUser", Server & "|Users|jdoe")
        Assert.Contains("Users", Request("User_GroupMembership", Server & "|jdoe"))
        Request("User_PasswordReset", Server & "|jdoe|pw2")
        Assert.Equal("pw2", Attribute(Stored("User").First(Function(u) Attribute(u, "Name") = "jdoe"), "Password"))
        Request("User_Delete", Server & "|jdoe")
        Assert.DoesNotContain("jdoe", Request("User_Enumerate", Server))
        ' The whole saved document is searched, so the delete has to remove the group membership
        ' added above as well as the user.
        Assert.DoesNotContain("jdoe", XDocument.Load(Data).ToString())
    End Sub

    <Fact>
    Public Sub ClearingAUserFlagLeavesItClearAndAnAccountIsUnlocked()
        ' Guest has "password never expires" set and "cannot change password" clear.
        Request("User_SetPasswordNeverExpire", Server & "|Guest|False")
        ' The cannot-change flag is already clear, so clearing it again must leave it clear rather
        ' than toggle it; the AND of both bits must be zero.
        Request("User_SetUserCannotChangePassword", Server & "|Guest|False")
        Dim Guest As XElement = Stored("User").First(Function(u) Attribute(u, "Name") = "Guest")
        Assert.Equal(0, CInt(Attribute(Guest, "UserFlags")) And (&H10000 Or &H40))
        Dim Doc As XDocument = XDocument.Load(Data)
        Dim Backup As XElement = Doc.Descendants("User").First(Function(u) Attribute(u, "Name") = "backup")
        ' Bit &H10 is ORed into backup's saved flags and written out before the unlock, which must
        ' clear it.
        Backup.SetAttributeValue("UserFlags", CInt(Attribute(Backup, "UserFlags")) Or &H10)
        Doc.Save(Data)
        Request("User_UnlockAccount", Server & "|backup")
        Assert.Equal(0, CInt(Attribute(Stored("User").First(Function(u) Attribute(u, "Name") = "backup"), "UserFlags")) And &H10)
    End Sub

    <Fact>
    Public Sub TasksAreCreatedListedAndDeleted()
        Dim Page As String = Request("Task_Create", Server, Posted("Command", "cleanup.cmd", "DaysOfWeek", "1", "HH", "02", "MM", "15"))
        ' Last() takes the job the create added.
        Dim Created As XElement = Stored("Win32_ScheduledJob").Last()
        ' The page gives the new job's ID, which the delete takes.
        Assert.Contains(">" & Attribute(Created, "JobID") & "<", Page)
        Assert.Equal("cleanup.cmd", Attribute(Created, "Command"))
        ' The date part of the stored start time is asterisks, so the job holds a time of day with
        ' no date.
        Assert.Equal("********001500.000000-420", Attribute(Created, "StartTime"))
        Assert.Contains("cleanup.cmd", Request("Task_Enumerate", Server))
        Request("Task_Delete", Server & "|" & Attribute(Created, "JobID"))
        ' The list answers again: the error its last view left on this thread does not reach it.
        Dim Listed As String = Request("Task_Enumerate", Server)
        Assert.Contains("ntbackup", Listed)
        Assert.DoesNotContain("cleanup.cmd", Listed)
        ' A job ID with no job gives a Not found message.
        Assert.Contains("Not found", Request("Task_Delete", Server & "|99"))
        ' DeleteAll removes every job, including the ntbackup job present from the start.
        Request("Task_DeleteAll", Server)
        Assert.Empty(Stored("Win32_ScheduledJob"))
    End Sub

    ' One right of a trustee's entry on an NTFS_Enumerate page.
    Private Function Granted(ByVal Aces As String, ByVal Trustee As String, ByVal Name As String) As String
        ' Searches from the trustee's first mention for the right's label and returns the word in
        ' the cell after it, such as True or False; it returns an empty string when no such cell
        ' follows.
        Return Regex.Match(Aces.Substring(Aces.IndexOf(Trustee)), ">" & Name & "</font></td><td width='112'><font size='1'>(\w+)<").Groups(1).Value
    End Function

    <Fact>
    Public Sub DirectoriesAreListedAndPermissionsAddedAndRemoved()
        ' The listing is checked against two folders created on disk for this test under a random
        ' name.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(Folder, "Reports"))
        Directory.CreateDirectory(Path.Combine(Folder, "Archive"))
        Dim Listing As String = Request("DIRECTORY_Enumerate", Server & "|" & Folder)
        Assert.Contains("Reports", Listing)
        Assert.Contains("Archive", Listing)
        ' Each Perms code goes to a different trustee, so the page shows what each grants: RDRE
        ' gives Read and ReadExecute but not FullControl, and FC gives FullControl.
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data\Reports", "UserName", "WINSRV1\backup", "Perms", "RDRE"))
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data\Reports", "UserName", "WINSRV1\Guest", "Perms", "FC"))
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data\Reports", "UserName", "WINSRV1\Administrator", "Perms", "MD"))
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data\Reports", "UserName", "BUILTIN\Users", "Perms", "LF"))
        Dim Aces As String = Request("NTFS_Enumerate", Server & "|D:\Data\Reports")
        ' Select keeps the order of the right names, so each expected value lines up with one
        ' right.
        Assert.Equal({"True", "True", "False"}, {"Read", "ReadExecute", "FullControl"}.Select(Function(Name) Granted(Aces, "WINSRV1\backup", Name)))
        Assert.Equal("True", Granted(Aces, "WINSRV1\Guest", "FullControl"))
        ' Modify and List Folder Contents grant what Windows' standard permissions of those names grant.
        Assert.Equal({"True", "True", "False"}, {"Modify", "Write", "FullControl"}.Select(Function(Name) Granted(Aces, "WINSRV1\Administrator", Name)))
        Assert.Equal("True", Granted(Aces, "BUILTIN\Users", "ListFolder"))
        ' The trustee is given in a different case from the one added, is still removed, and the
        ' page answers Done.
        Assert.Contains("Done.", Request("NTFS_ACE_Remove", Server & "|D:\Data\Reports|winsrv1\BACKUP"))
        Assert.DoesNotContain("WINSRV1\backup", Request("NTFS_Enumerate", Server & "|D:\Data\Reports"))
    End Sub

    <Fact>
    Public Sub EveryTrusteeOfADaclIsListedOnceWhenItsEntriesAreMerged()
        ' The DACL holds Administrators, backup, backup, Administrators, Users, and then backup, Users.
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data", "UserName", "WINSRV1\backup", "Perms", "RD"))
        Request("NTFS_ACE_Add", Server, Posted("Path", "D:\Data", "UserName", "BUILTIN\Users", "Perms", "RD"))
        Dim Aces As String = Request("NTFS_Enumerate", Server & "|D:\Data")
        For Each Trustee As String In {"BUILTIN\Administrators", "WINSRV1\backup", "BUILTIN\Users"}
            ' Occurrences are counted as the length removed divided by the name's length. For
            ' example, the 14-character WINSRV1\backup present twice would shorten the page by 28,
            ' giving 2, so the check demands exactly one.
            Assert.Equal(1, (Aces.Length - Aces.Replace(Trustee, "").Length) \ Trustee.Length)
        Next
    End Sub

    <Fact>
    Public Sub AFolderIsCompressedAndUncompressed()
        Request("Compress_Compress", Server & "|D:\Data")
        ' The folder is found by its lower-case path as stored; the flag reads True after compress
        ' and False after uncompress.
        Assert.Equal("True", Attribute(Stored("Win32_Directory").First(Function(d) Attribute(d, "Name") = "d:\data"), "Compressed"))
        Request("Compress_Uncompress", Server & "|D:\Data")
        Assert.Equal("False", Attribute(Stored("Win32_Directory").First(Function(d) Attribute(d, "Name") = "d:\data"), "Compressed"))
    End Sub

    <Fact>
    Public Sub SharesAreCreatedShownAndRemoved()
        Assert.Contains("Department data", Request("Share_Enumerate", Server))
        Request("Share_Create", Server, Posted("SharePath", "D:\Data\Reports", "ShareName", "Reports", "MaxConnections", "5", "ShareDescription", "Monthly reports"))
        Dim Share As String = Request("Share_Properties", Server & "|Reports")
        Assert.Contains("Monthly reports", Share)
        Assert.Contains("D:\Data\Reports", Share)
        Request("Share_Remove", Server & "|Reports")
        ' After removal, the properties page for that name shows (none).
        Assert.Contains("(none)", Request("Share_Properties", Server & "|Reports"))
    End Sub

    <Fact>
    Public Sub PowerActionsAreRecordedAndALogOffEndsTheSession()
        ' The caller name passed by Request counts as logged on until the log-off.
        Assert.Contains("WINSRV1\Administrator", Request("Power_LoggedOnUser", Server))
        Request("Power_Reboot", Server & "|False")
        Request("Power_Down", Server & "|True")
        Request("Power_LogOff", Server & "|False")
        ' Each power action is stored as a Shutdown element in call order, recorded as 2, 5 and 0
        ' for the three requests.
        Assert.Equal({"2", "5", "0"}, Stored("Shutdown").Select(Function(s) Attribute(s, "Flags")).ToArray())
        Assert.DoesNotContain("WINSRV1\Administrator", Request("Power_LoggedOnUser", Server))
    End Sub

    <Fact>
    Public Sub APrintJobIsCancelled()
        Request("Printer_CancelJob", Server & "|LaserJet|4")
        ' Cancelling job 4 leaves only job 5 stored, and a second cancel of the same job gives the
        ' parameter error.
        Assert.Equal({"5"}, Stored("Job").Select(Function(j) Attribute(j, "JobID")).ToArray())
        Assert.Contains("The parameter is incorrect.", Request("Printer_CancelJob", Server & "|LaserJet|4"))
    End Sub
End Class
