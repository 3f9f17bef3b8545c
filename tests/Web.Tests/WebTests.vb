' The web path through the real server and page: iAdminWWW.Server (or the service) serves the test's
' copy of dist/MMP on a free loopback port; requests post the login form and follow the cookie.
Public Class WebTests
    Implements IClassFixture(Of WebTests.Site)

    ' The test's install folder: a ServerConfig.xml with one Windows user on four devices, one
    ' registered module (any assembly will do: the refusals come before its Request), a NetWare
    ' tree, and the server started over MMP.
    Public Class Site
        Implements IDisposable
        ''' <summary>
        ''' Port is initialized before Server, whose initializer reads it.
        ''' </summary>
        Public ReadOnly Port As Integer = FreePort()
        ''' <summary>
        ''' The server is built here but started only at the end of the constructor, after the files
        ''' it reads have been written.
        ''' </summary>
        Private ReadOnly Server As New iAdminWWW.Server(Port, "/", Path.Combine(Application.StartupPath, "MMP"))

        Public Sub New()
            ' The module's descriptor names the log assembly and class as its Instance; devices
            ' refer to the module by its DisplayName, Disk Module.
            File.WriteAllText(Path.Combine(Application.StartupPath, "Disk.xml"), "<MMP><Type>server</Type>" &
                "<DisplayName>Disk Module</DisplayName><Assembly>iAdminLog.dll</Assembly>" &
                "<Instance>iAdminLog.iAdminLog</Instance><Icon>disk.gif</Icon></MMP>")
            ' r&amp;d is the XML escape of r&d, so a login name with an ampersand is tested
            ' against this tree.
            File.WriteAllText(Path.Combine(Application.StartupPath, "NetWare.test.xml"), "<NetWare><Tree Name='T'>" &
                "<User Name='jdoe' Context='ops' Password='nw-pw' /><User Name='qa' Context='r&amp;d' Password='nw-pw' /></Tree><Server Name='NW1' /></NetWare>")
            Environment.SetEnvironmentVariable("NETWARE_DATA", Path.Combine(Application.StartupPath, "NetWare.test.xml"))
            WriteConfig(Port, False)
            Server.Start()
        End Sub

        ''' <summary>
        ''' Shared so the SSL test can write the config for another port and then write it back;
        ''' each call replaces the whole file.
        ''' </summary>
        Public Shared Sub WriteConfig(ByVal Port As Integer, ByVal SSLEnable As Boolean)
            Dim Devices As String = ""
            ' Each entry is display name, device IP and module, split on colons. For example,
            ' Second:FS2:Disk Module gives a device Second server at FS2 with Disk Module. Fourth
            ' has an empty module part, so its MMPs element stays empty.
            For Each Device As String In {"First:FS1:Disk Module", "Second:FS2:Disk Module", "Third:FS3:Disk Module", "Fourth:FS4:"}
                Dim Part() As String = Device.Split(":"c)
                Devices &= "<Device><DisplayName>" & Part(0) & " server</DisplayName><DeviceIP>" & Part(1) &
                    "</DeviceIP><MMPs>" & If(Part(2) = "", "", "<MMP>" & Part(2) & "</MMP>") & "</MMPs></Device>"
            Next
            ' The one user's ACL lists First, Second and Fourth but not Third, which the refusal
            ' and list tests rely on; SSLEnable is written as Boolean text, True or False.
            File.WriteAllText(Path.Combine(Application.StartupPath, "ServerConfig.xml"), "<ServerConfig>" &
                "<ShowGettingStarted>False</ShowGettingStarted><ServerPort>" & Port & "</ServerPort>" &
                "<SSLEnable>" & SSLEnable & "</SSLEnable><DebugValue>False</DebugValue><LicensesPurchased>0</LicensesPurchased>" &
                "<RegistrationName /><LicenseKey /><RegisteredModules><Module>" & Application.StartupPath & "\Disk.xml</Module></RegisteredModules>" &
                "<Users><User><FirstName /><LastName /><E-Mail /><UserID>WORKGROUP\backup</UserID>" &
                "<ACL><ACE>First server</ACE><ACE>Second server</ACE><ACE>Fourth server</ACE></ACL></User></Users>" &
                "<Devices>" & Devices & "</Devices></ServerConfig>")
        End Sub

        ''' <summary>
        ''' xUnit disposes the fixture once, after all tests of the class, stopping the shared
        ''' server.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Stop()
        End Sub
    End Class

    ' A service whose start and stop the test can call, as the service control manager does.
    Private Class Service
        Inherits iAdminMobileService.Service1
        ''' <summary>
        ''' OnStart and OnStop are protected members of the service base, so these public wrappers
        ''' let the test call them; Nothing stands for no start arguments.
        ''' </summary>
        Public Sub Run()
            OnStart(Nothing)
        End Sub
        Public Sub Halt()
            OnStop()
        End Sub
    End Class

    ''' <summary>
    ''' Each test gets a new WebTests instance, so the cookie jar starts empty per test, while the
    ''' server and its port are shared through the fixture.
    ''' </summary>
    Private ReadOnly Port As Integer
    Private ReadOnly Cookies As New CookieContainer

    Public Sub New(ByVal Site As Site)
        Port = Site.Port
    End Sub

    ''' <summary>
    ''' Port 0 lets the system choose an unused loopback port, which is read from the endpoint
    ''' before the listener stops.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim Listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
    End Function

    ' The body of the page at Url (relative to the site), posting Form when given.
    Private Function Fetch(ByVal Url As String, Optional ByVal Form As String = Nothing, Optional ByVal At As Integer = 0, Optional ByVal Host As String = Nothing) As String
        ' At of 0 means the fixture's port; the SSL test passes its own.
        Dim Request As HttpWebRequest = WebRequest.Create("http://127.0.0.1:" & If(At = 0, Port, At) & "/" & Url)
        Request.Proxy = Nothing
        ' Host replaces the Host header only, so the request still connects to 127.0.0.1.
        If Host IsNot Nothing Then Request.Host = Host
        ' All requests of one test share this container, so the login's cookie is sent with the
        ' fetches that follow it.
        Request.CookieContainer = Cookies
        If Form IsNot Nothing Then
            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"
            ' The body is written, and the stream closed, before GetResponse sends the request.
            Using Writer As New StreamWriter(Request.GetRequestStream())
                Writer.Write(Form)
            End Using
        End If
        ' A non-success status makes GetResponse throw a WebException, which the 404 and
        ' stopped-server checks expect.
        Using Response As WebResponse = Request.GetResponse(), Reader As New StreamReader(Response.GetResponseStream())
            Return Reader.ReadToEnd()
        End Using
    End Function

    Private Function Login(ByVal User As String, ByVal Password As String) As String
        ' Both values are URL-encoded, so backslashes and ampersands in names reach the server
        ' unchanged.
        Return Fetch("IAM.aspx?MMP=IAM&Action=Auth", "UserName=" & WebUtility.UrlEncode(User) & "&Password=" & WebUtility.UrlEncode(Password))
    End Function

    Private Function AuthCookie() As Cookie
        ' Returns Nothing when no iAdmin_Auth cookie was stored for the site.
        Return Cookies.GetCookies(New Uri("http://127.0.0.1:" & Port & "/"))("iAdmin_Auth")
    End Function

    <Fact>
    Public Sub LoginPageIsServedAtTheRoot()
        Dim Page As String = Fetch("")
        Assert.Contains("<form method='POST' action='IAM.aspx?MMP=IAM&Action=Auth'>", Page)
        Assert.Contains("name='UserName'", Page)
        ' Splitting on <form gives one part more than the number of forms, so this asserts exactly
        ' one form.
        Assert.Equal(1, Split(Page, "<form").Length - 1)
    End Sub

    <Fact>
    Public Sub TheApplicationIsServedAgainAfterASPNETRecyclesIt()
        ' Touching web.config makes ASP.NET restart the application; the three-second wait gives
        ' it time before the page is fetched again.
        File.SetLastWriteTime(Path.Combine(Application.StartupPath, "MMP", "web.config"), Now)
        Threading.Thread.Sleep(3000)
        Assert.Contains("name='UserName'", Fetch(""))
    End Sub

    <Fact>
    Public Sub StaticFilesAreServedWithTheirContentTypeAndMissingOnesAre404()
        Dim Request As HttpWebRequest = WebRequest.Create("http://127.0.0.1:" & Port & "/iAdminLogo.gif")
        Request.Proxy = Nothing
        ' Decoding the image checks the body is a real 200 by 37 GIF, not just a response of the
        ' right type.
        Using Response As WebResponse = Request.GetResponse(), Image As Drawing.Image = Drawing.Image.FromStream(Response.GetResponseStream())
            Assert.Equal("image/gif", Response.ContentType)
            Assert.Equal(New Drawing.Size(200, 37), Image.Size)
        End Using
        Using Client As New WebClient With {.Proxy = Nothing}
            ' A file inside a module's folder is served byte for byte as it lies on disk.
            Dim Picture As Byte() = Client.DownloadData("http://127.0.0.1:" & Port & "/NetWareServer/images/nw_stats_sm.gif")
            Assert.Equal("image/gif", Client.ResponseHeaders("Content-Type"))
            Assert.Equal(File.ReadAllBytes(Path.Combine(Application.StartupPath, "MMP", "NetWareServer", "images", "nw_stats_sm.gif")), Picture)
        End Using
        ' Fetch throws on the 404, so the status is read from the exception's response.
        Dim Missing As WebException = Assert.Throws(Of WebException)(Function() Fetch("missing.gif"))
        Assert.Equal(HttpStatusCode.NotFound, CType(Missing.Response, HttpWebResponse).StatusCode)
    End Sub

    <Fact>
    Public Sub WindowsLoginWithTheRightPasswordSetsTheCookieShowsTheServersAndIsAudited()
        ' The name is typed in a different case from the config's WORKGROUP\backup; it still signs
        ' on, and the page shows the name as typed.
        Dim Page As String = Login("workgroup\BACKUP", "backup1")
        Assert.NotNull(AuthCookie())
        Assert.Contains("First server (FS1)", Page)
        Assert.Contains("Logged On As: workgroup\BACKUP", Page)
        ' The log is a 1-based Collection, so the item at Count is the newest entry.
        Dim Log As Collection = New iAdminLog.iAdminLog().ReadLog()
        Dim Last As iAdminLog.iAdminLogEntry = Log(Log.Count)
        Assert.Equal("AUDIT", Last.EntryType)
        Assert.Equal("User: workgroup\BACKUP, logged-on successfully.", Last.EntryMessage)
    End Sub

    <Fact>
    Public Sub WindowsLoginWithAWrongPasswordShowsTheBadPasswordPage()
        Dim Page As String = Login("WORKGROUP\backup", "wrong")
        Assert.Contains("Bad user name or", Page)
        Assert.Null(AuthCookie())
        ' With no cookie, the list action answers with the login form.
        Assert.Contains("<form", Fetch("IAM.aspx?MMP=IAM&Action=List"))
    End Sub

    <Fact>
    Public Sub NetWareLoginIsCheckedAgainstTheTree()
        ' A wrong NetWare password is refused with no cookie, while the right one sets the cookie
        ' even though the page shows a message about the user.
        Assert.Contains("Bad user name or", Login("jdoe.ops.NW1", "wrong"))
        Assert.Null(AuthCookie())
        Assert.Contains("The user jdoe.ops.NW1 does", Login("jdoe.ops.NW1", "nw-pw"))
        Assert.NotNull(AuthCookie())
        ' The signed-in name is shown as text, markup characters encoded.
        Assert.Contains("The user qa.r&amp;d.NW1 does", Login("qa.r&d.NW1", "nw-pw"))
    End Sub

    <Fact>
    Public Sub TheCookieBringsBackTheServerListWithEachDeviceAndItsModuleIcons()
        Login("WORKGROUP\backup", "backup1")
        Dim Page As String = Fetch("IAM.aspx?MMP=IAM&Action=List")
        Assert.Contains("First server (FS1)", Page)
        Assert.Contains("Second server (FS2)", Page)
        ' The ACL leaves Third out; two disk icons match the two listed devices that have the
        ' module, First and Second.
        Assert.DoesNotContain("Third server", Page)
        Assert.Contains("<img border='0' src='disk.gif' width='16' height='16'></td><td width='162' height='20'><font size='2'><a href='IAM.aspx?MMP=Disk Module&Action=Default&Args=FS2'>", Page)
        Assert.Equal(2, Split(Page, "src='disk.gif'").Length - 1)
    End Sub

    <Theory>
    <InlineData("FS9", "The server: FS9 is not managed by iAdmin Mobile.")>
    <InlineData("FS3", "The user: WORKGROUP\backup does not have access to FS3.")>
    <InlineData("FS4", "The MMP: Disk Module is not enabled for the server FS4.")>
    Public Sub ModuleRequestsAreRefused(ByVal Server As String, ByVal Refusal As String)
        Login("WORKGROUP\backup", "backup1")
        ' The space in the module name is sent as %20.
        Assert.Contains(Refusal, Fetch("IAM.aspx?MMP=Disk%20Module&Action=Default&Args=" & Server & "|x"))
    End Sub

    <Fact>
    Public Sub SSLEnableStartsTheLoopbackServerAndStopStopsIt()
        Dim SecurePort As Integer = FreePort()
        ' The config is written first, so the service started next finds SSLEnable True and the
        ' new port.
        Site.WriteConfig(SecurePort, True)
        Dim Service As New Service
        Try
            Service.Run()
            ' Through the SSL proxy the request carries the host name the browser was given.
            Assert.Contains("name='UserName'", Fetch("", At:=SecurePort, Host:=Environment.MachineName))
            ' Halt comes before the Finally, so the request refused after it shows that the
            ' listener stopped.
            Service.Halt()
            Assert.Throws(Of WebException)(Function() Fetch("", At:=SecurePort))
        Finally
            ' The fixture's port, with SSL off, is written back so later tests read the first
            ' config.
            Site.WriteConfig(Port, False)
        End Try
        Dim Log As Collection = New iAdminLog.iAdminLog().ReadLog()
        ' Counted back from the newest entry, the start message sits two entries before the stop
        ' message, and both texts are matched exactly as logged.
        Assert.Equal("The iAdminSecureWWW Services have started successfully.", CType(Log(Log.Count - 2), iAdminLog.iAdminLogEntry).EntryMessage)
        Assert.Equal("The iAdminWWW Serives have stopped successfully.", CType(Log(Log.Count), iAdminLog.iAdminLogEntry).EntryMessage)
    End Sub
End Class
