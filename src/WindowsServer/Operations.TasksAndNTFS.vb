Imports System.DirectoryServices
Imports System.Reflection
Imports ADSSECURITYLib
Imports ActiveDs

Partial Module Operations

#Region "Task Scheduler Task_ Functions"

    ''' <summary>
    ''' Create a scheduled task component.  This task will run say every Monday at 1pm.
    ''' this controls when the disk job will run
    ''' </summary>
    ''' <param name="ServerName">The name of the target server</param>
    ''' <param name="Command">The actual command to be executed</param>
    ''' <param name="DaysOfWeek">The days of the week to run</param>
    ''' <param name="HH">Time in hh form to execute on</param>
    ''' <param name="MM">Time in mm form to execute on</param>
    ''' <returns>The new job's ID, or a WinError</returns>
    ''' <remarks></remarks>
    Friend Function Task_Create(ByVal ServerName As String, ByVal Command As String, ByVal DaysOfWeek As Integer, ByVal HH As String, ByVal MM As String)

        Try

            Dim objWMIService As Object
            Dim objJobClass As Object
            Dim ReturnCode As Object
            Dim JobID As Integer 'return integer

            'The task scheduler reports time in the bizarre partial GMT form:
            'Win32_ScheduledJob.JobTime="YYYYMMDDHHMMSS.MMMMMM+000" for example:
            'jobTime = "20000812090000.000000-300 03"
            Select Case HH
                ' Each hour is moved two back ("15" becomes "13"); "00" and "01" wrap to "22" and
                ' "23". Any other string, such as "1", passes through unchanged.
                Case "00"
                    HH = "22"
                Case "01"
                    HH = "23"
                Case "02"
                    HH = "00"
                Case "03"
                    HH = "01"
                Case "04"
                    HH = "02"
                Case "05"
                    HH = "03"
                Case "06"
                    HH = "04"
                Case "07"
                    HH = "05"
                Case "08"
                    HH = "06"
                Case "09"
                    HH = "07"
                Case "10"
                    HH = "08"
                Case "11"
                    HH = "09"
                Case "12"
                    HH = "10"
                Case "13"
                    HH = "11"
                Case "14"
                    HH = "12"
                Case "15"
                    HH = "13"
                Case "16"
                    HH = "14"
                Case "17"
                    HH = "15"
                Case "18"
                    HH = "16"
                Case "19"
                    HH = "17"
                Case "20"
                    HH = "18"
                Case "21"
                    HH = "19"
                Case "22"
                    HH = "20"
                Case "23"
                    HH = "21"
                Case "24"
                    HH = "22"
            End Select

            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            objJobClass = objWMIService.Get("Win32_ScheduledJob")
            ' Eight asterisks fill the YYYYMMDD part so the job has no fixed date and repeats on
            ' the chosen days. The hour and minute follow, then seconds "00" and a UTC offset in
            ' minutes. Example: HH "15", MM "30" is mapped to "13" and gives
            ' "********133000.000000-420".
            ReturnCode = objJobClass.Create(Command, "********" & HH & MM & "00.000000-420", True, DaysOfWeek, Missing.Value, True, JobID)
            If ReturnCode <> 0 Then Return WMIMethodError("Win32_ScheduledJob.Create", ReturnCode)
            Return JobID

        Catch ex As Exception
            ' Error 13 (type mismatch) is cleared, and the function then returns Nothing. Any
            ' other error comes back as a WinError in place of the job's ID.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

    ''' <summary>
    ''' Delete a scheduled task
    ''' </summary>
    ''' <param name="ServerName">Name of the target server</param>
    ''' <param name="JobID">The ID created by create</param>
    ''' <returns>WinError, nothing is returned if Successful</returns>
    ''' <remarks></remarks>
    Friend Function Task_Delete(ByVal ServerName As String, ByVal JobID As String)

        Try

            Dim objWMIService As Object
            Dim objJob As Object
            Dim DeleteResult As Integer

            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            ' JobID is pasted into the object path as is, so it must be the numeric ID the
            ' scheduler gave the job.
            objJob = objWMIService.Get("Win32_ScheduledJob.JobID=" & JobID)
            DeleteResult = objJob.Delete()

        Catch ex As Exception
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

    ''' <summary>
    ''' Delete all scheduled tasks
    ''' </summary>
    ''' <param name="ServerName">Name of the target server</param>
    ''' <returns>WinError, nothing is returned if Successful</returns>
    ''' <remarks></remarks>
    Friend Function Task_DeleteAll(ByVal ServerName As String)

        Try

            Dim objWMIService As Object
            Dim objItems As Object
            Dim objItem As Object
            Dim objJob As Object

            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            objItems = objWMIService.ExecQuery("Select * from Win32_ScheduledJob")
            ' An empty job list deletes nothing and returns Nothing. The first failing delete ends
            ' the loop, and the jobs already deleted stay deleted.
            For Each objItem In objItems
                ' Each job is fetched again by its JobID key, and that fetched instance is the one
                ' deleted.
                objJob = objWMIService.Get("Win32_ScheduledJob.JobID=" & objItem.JobID)
                objJob.Delete()
            Next

        Catch ex As Exception
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Lists the immediate subfolders of DirPath as names in a Collection. On error it returns a
    ''' WinError instead, so callers check the type of the result.
    ''' </summary>
    Friend Function DIRECTORY_Enumerate(ByVal ServerName As String, ByVal DirPath As String)

        Try

            Dim EntryName As String
            Dim counter As Integer
            Dim DirectoryColl As New Collection

            'set the default counter to 0
            counter = 0

            'we need to remove any spaces before or after Dirpath
            'before continuing
            DirPath = Trim(DirPath)

            'append \ at the end of dirpath if not there already
            If Right(DirPath, 1) <> "\" Then
                ' The trailing backslash is needed because entry names are appended straight onto
                ' DirPath for GetAttr.
                DirPath = DirPath & "\"
            End If

            ' Dir with vbDirectory also returns plain files, hence the attribute checks below.
            ' Dir() keeps its listing state between calls, so no other Dir call may run inside
            ' this loop.
            EntryName = Dir(DirPath, vbDirectory)
            Do While EntryName <> ""
                ' Ignore the current and encompassing directories.
                If (GetAttr(DirPath) And vbDirectory) = vbDirectory Then
                    ' Any name starting with a dot is skipped, which covers "." and "..".
                    If ((Left(EntryName, 1) <> ".")) And _
                    ((Left(EntryName, 2) <> "..")) Then
                        ' A folder is listed whatever other attributes (hidden, read-only, system,
                        ' archive) it has.
                        If (GetAttr(DirPath & EntryName) And vbDirectory) = vbDirectory Then
                            ' Keys come from counter, which counts every entry, files included, so
                            ' keys have gaps. Example: keys "2" and "5".
                            DirectoryColl.Add(EntryName, CStr(counter))
                        End If
                    End If
                End If
                counter = counter + 1
                EntryName = Dir()     ' Get next entry.
            Loop

            Return DirectoryColl

        Catch ex As Exception
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

#Region "NTFS Functions"

    ''' <summary>
    ''' Enumerate the DACL and return a collection of NTFSACE objects
    ''' </summary>
    ''' <param name="ServerName">the name of the target server</param>
    ''' <param name="Path">file or folder path to be modified</param>
    ''' <returns>Collection of NTFSACE objects</returns>
    ''' <remarks></remarks>
    Friend Function NTFS_Enumerate(ByVal ServerName As String, ByVal Path As String) As Object

        'ntfs bools
        Dim b_DELETE As Boolean = False
        Dim b_PERMISSIONSREAD As Boolean = False
        Dim b_PERMISSIONSCHANGE As Boolean = False
        Dim b_TAKEOWNERSHIP As Boolean = False
        Dim b_GENERICREAD As Boolean = False
        Dim b_GENERICWRITE As Boolean = False
        Dim b_GENERICEXECUTE As Boolean = False
        Dim b_GENERICALL As Boolean = False
        Dim b_READ As Boolean = False   'for List Folder / Read Data
        Dim b_WRITE As Boolean = False  'for Create Files / Write Data
        Dim b_APPENDDATA As Boolean = False 'for Create Folders / Append Data
        Dim b_EXTENDEDATTRIBUTESREAD As Boolean = False
        Dim b_EXTENDEDATTRIBUTESWRITE As Boolean = False
        Dim b_EXECUTE As Boolean = False 'for Traverse Folder / Execute File
        Dim b_DELETESUBFOLDERSANDFILES As Boolean = False
        Dim b_ATTRIBUTESREAD As Boolean = False
        Dim b_ATTRIBUTESWRITE As Boolean = False

        'our ojb collection that we're returning
        Dim objNTFSACECollection As Collection 'in enum function
        Dim objResultNTFSACE As NTFSACE

        'for checking if ACE is already in the DACL
        Dim IsACEinDACL As Boolean
        Dim ExistingIndex As Integer
        Dim index As Integer

        Dim objADsSecurityUtility As New ADSSECURITYLib.ADsSecurity

        'now create a colection of objects
        objNTFSACECollection = New Collection

        index = 1
        ExistingIndex = 1
        IsACEinDACL = False

        'grab the security descriptor first

        Dim objSD As Object

        ' From here every error is skipped, and this function never returns a WinError. A failed
        ' read shows up only as fewer entries or an empty collection.
        On Error Resume Next
        ' Only Path reaches the lookup, so it must locate the file or folder on its own.
        objSD = objADsSecurityUtility.GetSecurityDescriptor("FILE://" & Path)

        ' Obtain the DACL.
        Dim dacl As Object = objSD.DiscretionaryAcl


        For Each objEntry As Object In dacl
            IsACEinDACL = False
            ExistingIndex = 1
            ' Trustees are matched after trimming and case-sensitively. Several ACEs for one
            ' trustee are merged into a single NTFSACE.
            For Each Entry As NTFSACE In objNTFSACECollection
                If Trim(Entry.NA_Trustee) = Trim(objEntry.Trustee) Then
                    objResultNTFSACE = Entry
                    IsACEinDACL = True
                End If
            Next

            If IsACEinDACL = False Then
                objResultNTFSACE = New NTFSACE
                objResultNTFSACE.NA_Trustee = objEntry.Trustee
            End If

            ' Standard rights: 0x10000 delete, 0x20000 read control, 0x40000 write DAC, 0x80000
            ' write owner. The generic rights follow as 0x80000000 read, 0x40000000 write,
            ' 0x20000000 execute, 0x10000000 all. The low bits 1 to 256 are the file and folder
            ' specific rights.
            If (objEntry.AccessMask And 65536) Then
                b_DELETE = True
            Else
                b_DELETE = False
            End If

            If (objEntry.AccessMask And 131072) Then
                b_PERMISSIONSREAD = True
            Else
                b_PERMISSIONSREAD = False
            End If

            If (objEntry.AccessMask And 262144) Then
                b_PERMISSIONSCHANGE = True
            Else
                b_PERMISSIONSCHANGE = False
            End If

            If (objEntry.AccessMask And 524288) Then
                b_TAKEOWNERSHIP = True
            Else
                b_TAKEOWNERSHIP = False
            End If

            If (objEntry.AccessMask And &H80000000) Then
                b_GENERICREAD = True
            Else
                b_GENERICREAD = False
            End If

            If (objEntry.AccessMask And 1073741824) Then
                b_GENERICWRITE = True
            Else
                b_GENERICWRITE = False
            End If

            If (objEntry.AccessMask And 536870912) Then
                b_GENERICEXECUTE = True
            Else
                b_GENERICEXECUTE = False
            End If

            If (objEntry.AccessMask And 268435456) Then
                b_GENERICALL = True
            Else
                b_GENERICALL = False
            End If

            If (objEntry.AccessMask And 1) Then
                b_READ = True
            Else
                b_READ = False
            End If

            If (objEntry.AccessMask And 2) Then
                b_WRITE = True
            Else
                b_WRITE = False
            End If

            If (objEntry.AccessMask And 4) Then
                b_APPENDDATA = True
            Else
                b_APPENDDATA = False
            End If

            If (objEntry.AccessMask And 8) Then
                b_EXTENDEDATTRIBUTESREAD = True
            Else
                b_EXTENDEDATTRIBUTESREAD = False
            End If

            If (objEntry.AccessMask And 16) Then
                b_EXTENDEDATTRIBUTESWRITE = True
            Else
                b_EXTENDEDATTRIBUTESWRITE = False
            End If

            If (objEntry.AccessMask And 32) Then
                b_EXECUTE = True
            Else
                b_EXECUTE = False
            End If

            If (objEntry.AccessMask And 64) Then
                b_DELETESUBFOLDERSANDFILES = True
            Else
                b_DELETESUBFOLDERSANDFILES = False
            End If

            If (objEntry.AccessMask And 128) Then
                b_ATTRIBUTESREAD = True
            Else
                b_ATTRIBUTESREAD = False
            End If

            If (objEntry.AccessMask And 256) Then
                b_ATTRIBUTESWRITE = True
            Else
                b_ATTRIBUTESWRITE = False
            End If

            'calculate quickly the basic standards
            If b_DELETE And b_PERMISSIONSREAD And b_PERMISSIONSCHANGE And b_TAKEOWNERSHIP And b_READ And b_WRITE And _
            b_APPENDDATA And b_EXTENDEDATTRIBUTESREAD And b_EXTENDEDATTRIBUTESWRITE And b_EXECUTE And _
            b_DELETESUBFOLDERSANDFILES And b_ATTRIBUTESREAD And b_ATTRIBUTESWRITE Then
                ' Summary flags are only ever set to True. A right granted by any ACE of a trustee
                ' stays shown.
                objResultNTFSACE.NA_FullControl = True
            End If

            'TAKE OUT THE FULL DELETE
            If b_DELETE And b_PERMISSIONSREAD And b_READ And b_WRITE And _
            b_APPENDDATA And b_EXTENDEDATTRIBUTESREAD And b_EXTENDEDATTRIBUTESWRITE And b_EXECUTE And _
            b_ATTRIBUTESREAD And b_ATTRIBUTESWRITE Then
                objResultNTFSACE.NA_Modify = True
            End If

            If b_PERMISSIONSREAD And b_READ And b_EXTENDEDATTRIBUTESREAD And b_ATTRIBUTESREAD Then
                objResultNTFSACE.NA_Read = True
            End If

            If b_WRITE And b_APPENDDATA And b_EXTENDEDATTRIBUTESWRITE And b_ATTRIBUTESWRITE Then
                objResultNTFSACE.NA_Write = True
            End If

            ' List Folder and Read & Execute use the same test, so they are always equal.
            If b_PERMISSIONSREAD And b_READ And b_EXTENDEDATTRIBUTESREAD And b_EXECUTE And b_ATTRIBUTESREAD Then
                objResultNTFSACE.NA_ListFolder = True
            End If


            If b_PERMISSIONSREAD And b_READ And b_EXTENDEDATTRIBUTESREAD And b_EXECUTE And b_ATTRIBUTESREAD Then
                objResultNTFSACE.NA_ReadExecute = True
            End If


            If IsACEinDACL = False Then
                ' The key is the DACL position of the trustee's latest ACE.
                objNTFSACECollection.Add(objResultNTFSACE, CStr(index))
            Else
                For Each Entry As NTFSACE In objNTFSACECollection

                    If Trim(Entry.NA_Trustee) = Trim(objEntry.Trustee) Then
                        ' The merged entry is removed by its position and added again under this
                        ' ACE's DACL position, a key no other entry holds. Add puts it at the end,
                        ' so the collection order changes.
                        objNTFSACECollection.Remove((ExistingIndex))
                        objNTFSACECollection.Add(objResultNTFSACE, CStr(index))
                        Exit For
                    End If
                    ExistingIndex = ExistingIndex + 1
                Next
            End If


            index = index + 1

        Next

        NTFS_Enumerate = objNTFSACECollection


    End Function


    ''' <summary>
    ''' Add ACE to an NTFS file or folder
    ''' </summary>
    ''' <param name="ServerName">Name of the target server</param>
    ''' <param name="Path">Path to the file or folder</param>
    ''' <param name="UserName">User name based on nwobj</param>
    ''' <param name="Perms">Permissions to be granted</param>
    ''' <returns>WinError - nothing is returned if Successful</returns>
    ''' <remarks></remarks>
    Friend Function NTFS_ACE_Add(ByVal ServerName As String, ByVal Path As String, ByVal UserName As String, ByVal Perms As String)

        Try

            Dim oAce As ActiveDs.AccessControlEntry

            Dim objADsSecurityUtility As New ADSSECURITYLib.ADsSecurity
            Dim ACL As ActiveDs.AccessControlList
            Dim objSD As ActiveDs.SecurityDescriptor
            objSD = New ActiveDs.SecurityDescriptorClass

            objSD = objADsSecurityUtility.GetSecurityDescriptor("FILE://" & Path)

            ACL = objSD.DiscretionaryAcl
            oAce = New ActiveDs.AccessControlEntryClass

            oAce.Trustee = UserName


            ' Perms holds two-letter codes found anywhere in the string, for example "FCRD". Each
            ' code adds its rights at most once; MD (modify, 0x1301BF) and LF (list folder
            ' contents, 0x1200A9) are Or-ed in, as they share rights with each other.
            If InStr(Perms, "FC") Then
                oAce.AccessMask = oAce.AccessMask + 268435456
            End If

            If InStr(Perms, "MD") Then
                oAce.AccessMask = oAce.AccessMask Or 1245631
            End If

            If InStr(Perms, "RD") Then
                oAce.AccessMask = oAce.AccessMask + &H80000000
            End If

            If InStr(Perms, "WR") Then
                oAce.AccessMask = oAce.AccessMask + 1073741824
            End If

            If InStr(Perms, "LF") Then
                oAce.AccessMask = oAce.AccessMask Or 1179817
            End If

            If InStr(Perms, "RE") Then
                oAce.AccessMask = oAce.AccessMask + 536870912
            End If

            ' Nothing is written until SetSecurityDescriptor, so the new ACE must be in the ACL
            ' before that call.
            ACL.AddAce(oAce)
            objADsSecurityUtility.SetSecurityDescriptor(objSD)

            oAce = Nothing
            objADsSecurityUtility = Nothing
            objSD = Nothing
            ACL = Nothing

        Catch ex As Exception
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

    ''' <summary>
    ''' Remove an entry from and NTFS file or folder DACL
    ''' </summary>
    ''' <param name="ServerName">Name of the target server</param>
    ''' <param name="Path">Path to the file or folder</param>
    ''' <param name="UserName">User name based on the nwobj</param>
    ''' <returns>WinError, nothing is returned if Successful</returns>
    ''' <remarks></remarks>
    Friend Function NTFS_ACE_Remove(ByVal ServerName As String, ByVal Path As String, ByVal UserName As String)

        Try

            Dim AcessControlEntry As ActiveDs.AccessControlEntry

            Dim objADsSecurityUtility As New ADSSECURITYLib.ADsSecurity
            Dim ACL As ActiveDs.AccessControlList
            Dim objSD As ActiveDs.SecurityDescriptor
            objSD = New ActiveDs.SecurityDescriptorClass
            ACL = New ActiveDs.AccessControlListClass
            AcessControlEntry = New ActiveDs.AccessControlEntryClass

            objSD = objADsSecurityUtility.GetSecurityDescriptor("FILE://" & Path)

            ACL = objSD.DiscretionaryAcl
            For Each AcessControlEntry In ACL.Cast(Of ActiveDs.AccessControlEntry)().ToList()

                'UserName = Truestee
                If UCase(AcessControlEntry.Trustee) = UCase(UserName) Then
                    ACL.RemoveAce(AcessControlEntry)
                    objADsSecurityUtility.SetSecurityDescriptor(objSD)
                    objSD.DiscretionaryAcl = ACL
                End If

            Next


            objADsSecurityUtility = Nothing
            objSD = Nothing
            ACL = Nothing

        Catch ex As Exception
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim objError As New WindowsServer.WinError
                    objError.Description = Err.Description
                    objError.Number = Err.Number
                    objError.Source = Err.Source
                    Return objError
            End Select
        End Try

    End Function

#End Region

End Module
