' The NetWare module's pages, each through MMP.Request as the web dispatch calls it (late-bound,
' by the descriptor's Instance), against the NetWare stand-in's data in the test's install folder.
Public Class NetWareServerTests
    Shared Sub New()
        ' The volume pages show a message box on the server, as the module does on a host without
        ' a desktop; here it fails (and is caught) instead of waiting for a click.
        Environment.SetEnvironmentVariable("DISPLAY", Nothing)
    End Sub

    ''' <summary>
    ''' Each test runs on a new instance, so the module is registered again and the credential reset
    ''' before every test; the wrong password one test sets does not reach the next.
    ''' </summary>
    Public Sub New()
        RegisterModule()
        SetCredential("admin.corp.FS1", "novell")
    End Sub

    ''' <summary>
    ''' Builds a form of a single posted field; a request that posts two fields builds its
    ''' collection by hand instead.
    ''' </summary>
    Private Shared Function Form(ByVal Name As String, ByVal Value As String) As NameValueCollection
        Form = New NameValueCollection
        Form.Add(Name, Value)
    End Function

    ''' <summary>
    ''' The stand-in's state as the module left it.
    ''' </summary>
    Private Shared Function ServerData() As XmlDocument
        ' Loaded again from the install folder on each call, so an assertion sees what the module
        ' saved after the preceding request.
        ServerData = New XmlDocument
        ServerData.Load(Application.StartupPath & "\NetWare.xml")
    End Function

    <Fact>
    Public Sub ServerMenuLinksEveryPageOfTheServer()
        ' Links are matched through the closing quote after Args, so a server name such as FS10
        ' could not satisfy the check for FS1.
        Dim Page As String = Request("Default", "FS1")
        Assert.Contains("Server: FS1", Page)
        Assert.Contains("Action=Statistics_Enumerate&Args=FS1'", Page)
        Assert.Contains("Action=Broadcast_Display&Args=FS1'", Page)
    End Sub

    <Fact>
    Public Sub StatisticsShowTheServersCounters()
        Dim Page As String = Request("Statistics_Enumerate", "FS1")
        ' The value 12 is matched together with the Utilization row's markup, so a 12 in another
        ' cell does not pass.
        Assert.Contains("Utilization:</font></td><td width='103' height='18'><font size='2'><b>12</b>", Page)
        Assert.Contains("<b>801224410</b>", Page)
    End Sub

    <Fact>
    Public Sub AFailedSignOnShowsTheErrorPage()
        ' This replaces the credential the constructor set, for this test only; the sign-on fails
        ' during the page request and the page shows the server's message.
        SetCredential("admin.corp.FS1", "wrong")
        Dim Page As String = Request("Statistics_Enumerate", "FS1")
        Assert.Contains("<i>Error</i>", Page)
        Assert.Contains("Unknown user or bad password", Page)
    End Sub

    <Fact>
    Public Sub VolumeIsShownThenLoadedAndUnloaded()
        ' The volume list posts to Disk_VolumeStats through its hidden Action field, and the next
        ' request calls that action with VolumeName as posted data.
        Assert.Contains("<input type='hidden' name='Action' value='Disk_VolumeStats'>", Request("Disk_VolumeEnum", "FS1"))
        Dim Page As String = Request("Disk_VolumeStats", "FS1", Form("VolumeName", "CDROM"))
        ' Args joins server and volume with a bar. The link flips from Load to UnLoad after the
        ' load and back after the unload, so the volume ends unloaded, as it began.
        Assert.Contains("False (<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeLoad&Args=FS1|CDROM'>Load</a>)", Page)
        Assert.Contains("<font size='2'>665600</font>", Page)
        Page = Request("Disk_VolumeLoad", "FS1|CDROM")
        Assert.Contains("True (<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeUnload&Args=FS1|CDROM'>UnLoad</a>)", Page)
        Page = Request("Disk_VolumeUnload", "FS1|CDROM")
        Assert.Contains("False (<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeLoad&Args=FS1|CDROM'>Load</a>)", Page)
        ' A volume name the server lacks gives a message naming both the volume and the server.
        Assert.Contains("The volume NOVOL was not found on FS1.", Request("Disk_VolumeStats", "FS1", Form("VolumeName", "NOVOL")))
    End Sub

    <Fact>
    Public Sub ModulesAreListedDetailedLoadedWithParametersAndUnloaded()
        ' BACKUP.NLM must be absent here, since the load further down has to show it appearing.
        Dim Page As String = Request("NLM_Enumerate", "FS1")
        Assert.Contains("Action=NLM_Detail&Args=FS1|NMXSERV.NLM'>NMXSERV.NLM</a>", Page)
        Assert.Contains("Action=NLM_Unload&Args=FS1|TCPIP.NLM'", Page)
        Assert.DoesNotContain("BACKUP.NLM", Page)
        Page = Request("NLM_Detail", "FS1|DS.NLM")
        Assert.Contains("Novell eDirectory", Page)
        Assert.Contains("10.51", Page)
        ' The name is posted without its extension; the page that comes back links to it with .NLM
        ' added, and PARAM is saved as the module's Parameters.
        Dim Load As New NameValueCollection
        Load.Add("NLM", "BACKUP")
        Load.Add("PARAM", "/FULL")
        Assert.Contains("Action=NLM_Detail&Args=FS1|BACKUP.NLM'", Request("NLM_Load", "FS1", Load))
        Assert.Equal("/FULL", CType(ServerData.SelectSingleNode("//Module[@Name='BACKUP.NLM']"), XmlElement).GetAttribute("Parameters"))
        ' The list returned after the unload no longer holds the module, so the second unload that
        ' follows is refused.
        Assert.DoesNotContain("BACKUP.NLM", Request("NLM_Unload", "FS1|BACKUP.NLM"))
        ' What the server refuses to load or unload shows the error page.
        Assert.Contains("The server could not unload the module BACKUP.NLM.", Request("NLM_Unload", "FS1|BACKUP.NLM"))
        ' The refused name is shown as it was posted, with no extension added.
        Assert.Contains("The server could not load the module BAKUP.", Request("NLM_Load", "FS1", Form("NLM", "BAKUP")))
        Assert.Contains("The module NOSUCH.NLM is not loaded.", Request("NLM_Detail", "FS1|NOSUCH.NLM"))
    End Sub

    <Fact>
    Public Sub ParameterIsSetFromItsCategoryAndTheListShowsTheSameServer()
        ' Args grows from category, to name|value|category, and back: Parameter_Set_Display keeps
        ' only server and name in its hidden Args and rebuilds Back from the last part.
        Assert.Contains("Action=Parameter_Detail&Args=FS1|Time'>Time</a>", Request("Parameter_Enumerate", "FS1"))
        Assert.Contains("Action=Parameter_Set_Display&Args=FS1|Time Zone|MST7MDT|Time'>MST7MDT</a>", Request("Parameter_Detail", "FS1|Time"))
        Dim Page As String = Request("Parameter_Set_Display", "FS1|Time Zone|MST7MDT|Time")
        Assert.Contains("<input type='hidden' name='Args' value='FS1|Time Zone'>", Page)
        Assert.Contains("Action=Parameter_Detail&Args=FS1|Time'>Back</a>", Page)
        ' Finally sets MST7MDT again, so the saved time zone is the one later requests expect even
        ' when an assertion fails.
        Try
            Assert.Contains("Action=Parameter_Detail&Args=FS1|Time'>Time</a>", Request("Parameter_Set", "FS1|Time Zone", Form("ParameterValue", "EST5EDT")))
            Assert.Contains("Args=FS1|Time Zone|EST5EDT|Time'>EST5EDT</a>", Request("Parameter_Detail", "FS1|Time"))
            ' A value with markup characters is shown as text, in the link as in the page.
            Request("Parameter_Set", "FS1|Time Zone", Form("ParameterValue", "GMT & 'local'"))
            ' The ampersand and quote become &amp; and &#39; in both the href and the link text,
            ' so the single-quoted href is not ended by the value.
            Assert.Contains("Args=FS1|Time Zone|GMT &amp; &#39;local&#39;|Time'>GMT &amp; &#39;local&#39;</a>", Request("Parameter_Detail", "FS1|Time"))
        Finally
            Request("Parameter_Set", "FS1|Time Zone", Form("ParameterValue", "MST7MDT"))
        End Try
    End Sub

    <Fact>
    Public Sub ConsoleScreensAreListedAndOneIsShown()
        ' The screen names come back as plain text joined by tildes, not as a page, and a screen's
        ' text keeps its line feed.
        Assert.Equal("System Console~Monitor Screen~Directory Services", Request("Console_Enumerate", "FS1"))
        Assert.Equal("Utilization: 12%" & vbLf & "Connections in use: 3", Request("Console_View", "FS1|Monitor Screen"))
        ' A server with no screens fails while the list is rendered: the error page is returned.
        Assert.Contains("<i>Error</i>", Request("Console_Enumerate", "FS2"))
    End Sub

    <Fact>
    Public Sub NCFFileRunsItsCommandsOnTheServer()
        Assert.Contains("Server: FS1", Request("NCF_Execute", "FS1|SYS:SYSTEM\BACKUP.NCF"))
        ' BACKUP.NLM is unloaded in Finally, so the module test, which needs it unloaded at the
        ' start, is unaffected.
        Try
            Dim Page As String = Request("NLM_Enumerate", "FS1")
            Assert.Contains("Args=FS1|BACKUP.NLM'", Page)
            Assert.DoesNotContain("REMOTE.NLM", Page)
        Finally
            Request("NLM_Unload", "FS1|BACKUP.NLM")
        End Try
    End Sub

    <Fact>
    Public Sub ConnectionsAreListedAndOneIsDetailed()
        Dim Page As String = Request("User_CurrentConnections", "FS1")
        ' Each connection is linked by its number in Args, and the detail action takes the same
        ' number.
        Assert.Contains("Args=FS1|0'>FS1.ACME</a>", Page)
        Assert.Contains("Args=FS1|2'>JSMITH.SALES.CORP</a>", Page)
        Page = Request("User_CurrentConnections_Detail", "FS1|2")
        Assert.Contains("JSMITH.SALES.CORP", Page)
        ' The angle brackets make each value fill a whole cell, not part of a longer one.
        Assert.Contains(">0A000002<", Page)
        Assert.Contains(">00A0C9445566<", Page)
        Assert.Contains(">09:05:17<", Page)
    End Sub

    <Fact>
    Public Sub PagesRequestedAtOnceAreEachTheirOwn()
        Dim Actions() As String = {"Statistics_Enumerate", "NLM_Enumerate", "Parameter_Enumerate", "User_CurrentConnections"}
        Dim Expected(Actions.Length - 1) As String
        Dim Wrong As Integer = 0
        Dim Workers(Actions.Length - 1) As Threading.Thread
        ' VB gives each loop pass its own Index, so each lambda keeps its own action and expected
        ' page; the four threads change Wrong only through Interlocked.
        For Each Index As Integer In Enumerable.Range(0, Actions.Length)
            Expected(Index) = Request(Actions(Index), "FS1")
            Workers(Index) = New Threading.Thread(Sub()
                                                      For Count As Integer = 1 To 50
                                                          ' 50 requests per thread, 200 in all, run at the
                                                          ' same time, and any answer unlike the one fetched
                                                          ' alone on this thread counts as wrong.
                                                          If Request(Actions(Index), "FS1") <> Expected(Index) Then Threading.Interlocked.Increment(Wrong)
                                                      Next
                                                  End Sub)
        Next
        ' Every thread starts before any is joined, and all are joined before Wrong is read.
        For Each Worker As Threading.Thread In Workers
            Worker.Start()
        Next
        For Each Worker As Threading.Thread In Workers
            Worker.Join()
        Next
        Assert.Equal(0, Wrong)
    End Sub

    <Fact>
    Public Sub BroadcastIsSentToTheServer()
        Assert.Contains("<textarea rows='6' name='Message'", Request("Broadcast_Display", "FS1"))
        Assert.Contains("Server: FS1", Request("Broadcast_Send", "FS1", Form("Message", "Going down at 18:00")))
        ' last() takes the newest Broadcast element, so messages saved earlier in the same data do
        ' not affect the check.
        Assert.Equal("Going down at 18:00", ServerData.SelectSingleNode("//Server[@Name='FS1']/Broadcast[last()]").InnerText)
    End Sub
End Class
