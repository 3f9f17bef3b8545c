' The service's embedded web server: it serves the ASP.NET application in PhysicalPath at
' VirtualPath on the framework's own hosting (ApplicationHost). The listener stays in the service's
' domain; each request is handed to the application's domain, which is made anew when ASP.NET
' recycles it.
Namespace iAdminWWW

    Public Class Server
        ' Every address of the machine; iAdminSecureWWW answers only what reaches it on a loopback
        ' address, whatever host name the request carries.
        Protected LoopbackOnly As Boolean
        ''' <summary>
        ''' Fields set once by the constructor; Accept reuses VirtualPath and PhysicalPath when it
        ''' has to create a new Host.
        ''' </summary>
        Private Port As Integer, VirtualPath As String, PhysicalPath As String
        Private Listener As New HttpListener
        ''' <summary>
        ''' A proxy into the application's domain, replaced in Accept when that domain has been
        ''' unloaded.
        ''' </summary>
        Private Host As Host

        Public Sub New(ByVal Port As Integer, ByVal VirtualPath As String, ByVal PhysicalPath As String)
            Me.Port = Port
            Me.VirtualPath = VirtualPath
            Me.PhysicalPath = PhysicalPath
        End Sub

        Public Sub Start()
            ' The host is created before the listener starts, so the first Accept already finds
            ' Host set.
            Host = ApplicationHost.CreateApplicationHost(GetType(Host), VirtualPath, PhysicalPath)
            Listener.Prefixes.Add("http://*:" & Port & VirtualPath.TrimEnd("/"c) & "/")
            Listener.Start()
            ' Only one accept is pending at a time, and each Accept call starts the next one.
            Listener.BeginGetContext(AddressOf Accept, Nothing)
        End Sub

        Public Sub [Stop]()
            ' Closing makes the pending EndGetContext throw, which Accept treats as the end of the
            ' loop.
            Listener.Close()
        End Sub

        Private Sub Accept(ByVal Result As IAsyncResult)
            Dim Context As HttpListenerContext
            Try
                ' Any exception here ends the loop without starting another accept.
                Context = Listener.EndGetContext(Result)
            Catch
                Exit Sub ' the listener was closed
            End Try
            ' The next accept is started before this request is processed, so further requests can
            ' arrive while this one runs.
            Listener.BeginGetContext(AddressOf Accept, Nothing)
            ' LocalEndPoint is the address the request reached on this machine, not the client's
            ' address; Abort drops the connection without sending a response.
            If LoopbackOnly AndAlso Not IPAddress.IsLoopback(Context.Request.LocalEndPoint.Address) Then
                Context.Response.Abort()
                Exit Sub
            End If
            ' The Connection stays in this domain; the application's domain works on it through a
            ' reference.
            Dim Connection As New Connection(Context)
            Try
                ' If ASP.NET has unloaded the application's domain, the call through the old proxy
                ' throws; a new host is then created and the same Connection is tried once more,
                ' and an exception from that second try is not caught here.
                Host.Process(Connection)
            Catch ex As AppDomainUnloadedException
                Host = ApplicationHost.CreateApplicationHost(GetType(Host), VirtualPath, PhysicalPath)
                Host.Process(Connection)
            End Try
        End Sub

    End Class

    ' Lives in the application's domain and hands each request to HttpRuntime.
    Public Class Host
        Inherits MarshalByRefObject

        ''' <summary>
        ''' The WorkerRequest is built in the application's domain, and its constructor pulls the
        ''' request line, end points and body across through Connection.
        ''' </summary>
        Public Sub Process(ByVal Connection As Connection)
            HttpRuntime.ProcessRequest(New WorkerRequest(Connection))
        End Sub

        ''' <summary>
        ''' Returning Nothing gives the object an unlimited lease, so the proxy that Server holds
        ''' stays usable however long it sits idle between requests.
        ''' </summary>
        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

    End Class

    ' One request of the listener and its response, reached from the application's domain.
    Public Class Connection
        Inherits MarshalByRefObject

        Private Context As HttpListenerContext

        Public Sub New(ByVal Context As HttpListenerContext)
            Me.Context = Context
        End Sub

        Public Function Request() As String()
            ' The order is fixed: WorkerRequest reads index 0 as the method, 1 as the raw URL and
            ' 2 as the version, for example "HTTP/1.1".
            Return {Context.Request.HttpMethod, Context.Request.RawUrl, "HTTP/" & Context.Request.ProtocolVersion.ToString()}
        End Function

        Public Function Header(ByVal Name As String) As String
            Return Context.Request.Headers(Name)
        End Function

        Public Function EndPoints() As IPEndPoint()
            Return {Context.Request.LocalEndPoint, Context.Request.RemoteEndPoint}
        End Function

        Public Function Body() As Byte()
            ' The whole body is read into memory in one go, because WorkerRequest hands it to
            ' ASP.NET as fully preloaded.
            Dim Input As New MemoryStream
            Context.Request.InputStream.CopyTo(Input)
            Return Input.ToArray()
        End Function

        Public Sub Status(ByVal Code As Integer, ByVal Description As String)
            Context.Response.StatusCode = Code
            Context.Response.StatusDescription = Description
        End Sub

        Public Sub Header(ByVal Name As String, ByVal Value As String)
            ' Content-Length and Content-Type are set through the response's own properties rather
            ' than added to its header collection; CLng throws if the length is not numeric.
            Select Case Name
                Case "Content-Length"
                    Context.Response.ContentLength64 = CLng(Value)
                Case "Content-Type"
                    Context.Response.ContentType = Value
                Case Else
                    Context.Response.Headers.Add(Name, Value)
            End Select
        End Sub

        Public Sub Write(ByVal Data As Byte(), ByVal Offset As Integer, ByVal Length As Integer)
            Context.Response.OutputStream.Write(Data, Offset, Length)
        End Sub

        Public Sub Close()
            Context.Response.Close()
        End Sub

    End Class

    ' The request as ASP.NET asks for it, over the listener's connection.
    Friend Class WorkerRequest
        Inherits SimpleWorkerRequest

        Private Connection As Connection
        Private Request As String()
        Private EndPoints As IPEndPoint()
        Private Body As Byte()

        ''' <summary>
        ''' The request line is fetched once and passed on, because the base constructor needs the
        ''' page and the query before any field can be set.
        ''' </summary>
        Public Sub New(ByVal Connection As Connection)
            Me.New(Connection, Connection.Request())
        End Sub

        Private Sub New(ByVal Connection As Connection, ByVal Request As String())
            ' The output writer is Nothing because all output goes to Connection through the Send
            ' overrides below.
            MyBase.New(Page(Request(1)), Query(Request(1)), Nothing)
            Me.Connection = Connection
            Me.Request = Request
            EndPoints = Connection.EndPoints()
            Body = Connection.Body()
        End Sub

        ' The page relative to the application; the application's root is IAM.aspx.
        Private Shared Function Page(ByVal RawUrl As String) As String
            ' For an application at "/admin", "/admin/sub/My%20Page.aspx?x=1" becomes
            ' "/admin/sub/My Page.aspx" and then, cut at 6+1, "sub/My Page.aspx". At the root "/"
            ' only the leading slash is cut. Math.Min keeps "/admin" itself from failing: it gives
            ' "", which becomes IAM.aspx.
            Dim Path As String = HttpUtility.UrlDecode(RawUrl.Split("?"c)(0))
            Path = Path.Substring(Math.Min(Path.Length, HttpRuntime.AppDomainAppVirtualPath.TrimEnd("/"c).Length + 1))
            Return If(Path = "", "IAM.aspx", Path)
        End Function

        Private Shared Function Query(ByVal RawUrl As String) As String
            Dim At As Integer = RawUrl.IndexOf("?"c)
            ' The query string is kept encoded and has no "?"; it is "" when the URL has none.
            Return If(At < 0, "", RawUrl.Substring(At + 1))
        End Function

        ' The whole page path: Mono's SimpleWorkerRequest cuts it at its first "/" and takes the rest
        ' as path info, so a file in a folder of the application would not be found.
        Public Overrides Function GetFilePath() As String
            ' Continuing the example, this gives "/admin/sub/My Page.aspx".
            Return HttpRuntime.AppDomainAppVirtualPath.TrimEnd("/"c) & "/" & Page(Request(1))
        End Function

        Public Overrides Function GetUriPath() As String
            Return GetFilePath()
        End Function

        ''' <summary>
        ''' Path info is empty because the whole path is treated as the file path.
        ''' </summary>
        Public Overrides Function GetPathInfo() As String
            Return ""
        End Function

        Public Overrides Function GetFilePathTranslated() As String
            ' The page's slashes become the platform's separator, so "sub/My Page.aspx" is joined
            ' under the application's physical folder.
            Return Path.Combine(HttpRuntime.AppDomainAppPath, Page(Request(1)).Replace("/"c, Path.DirectorySeparatorChar))
        End Function

        Public Overrides Function GetHttpVerbName() As String
            Return Request(0)
        End Function

        Public Overrides Function GetRawUrl() As String
            Return Request(1)
        End Function

        Public Overrides Function GetHttpVersion() As String
            Return Request(2)
        End Function

        Public Overrides Function GetKnownRequestHeader(ByVal Index As Integer) As String
            ' GetKnownRequestHeaderName turns ASP.NET's header index into the header name that the
            ' listener looks up.
            Return Connection.Header(GetKnownRequestHeaderName(Index))
        End Function

        Public Overrides Function GetUnknownRequestHeader(ByVal Name As String) As String
            Return Connection.Header(Name)
        End Function

        Public Overrides Function GetLocalAddress() As String
            ' Index 0 is the local end point and index 1 the remote one, following the order in
            ' Connection.EndPoints.
            Return EndPoints(0).Address.ToString()
        End Function

        Public Overrides Function GetLocalPort() As Integer
            Return EndPoints(0).Port
        End Function

        Public Overrides Function GetRemoteAddress() As String
            Return EndPoints(1).Address.ToString()
        End Function

        Public Overrides Function GetRemotePort() As Integer
            Return EndPoints(1).Port
        End Function

        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return Body
        End Function

        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            ' This is True because the constructor already read the whole body, so ASP.NET asks
            ' for nothing more.
            Return True
        End Function

        Public Overrides Sub SendStatus(ByVal StatusCode As Integer, ByVal StatusDescription As String)
            Connection.Status(StatusCode, StatusDescription)
        End Sub

        Public Overrides Sub SendKnownResponseHeader(ByVal Index As Integer, ByVal Value As String)
            ' This goes through Connection's Header overload, which gives Content-Length and
            ' Content-Type their own handling.
            Connection.Header(GetKnownResponseHeaderName(Index), Value)
        End Sub

        Public Overrides Sub SendUnknownResponseHeader(ByVal Name As String, ByVal Value As String)
            Connection.Header(Name, Value)
        End Sub

        Public Overrides Sub SendResponseFromMemory(ByVal Data As Byte(), ByVal Length As Integer)
            Connection.Write(Data, 0, Length)
        End Sub

        Public Overrides Sub SendResponseFromFile(ByVal Filename As String, ByVal Offset As Long, ByVal Length As Long)
            ' The whole file is read and only the requested slice is written; CInt throws when the
            ' offset or length is beyond the Integer range.
            Connection.Write(File.ReadAllBytes(Filename), CInt(Offset), CInt(Length))
        End Sub

        ''' <summary>
        ''' Nothing is buffered here: each Write goes straight to the listener's output stream.
        ''' </summary>
        Public Overrides Sub FlushResponse(ByVal FinalFlush As Boolean)
        End Sub

        Public Overrides Sub EndOfRequest()
            ' Closing the response ends this request on the listener's side.
            Connection.Close()
        End Sub

    End Class

End Namespace

Namespace iAdminSecureWWW

    ' The same server for the loopback address only: the SSL proxy the console installs in front of
    ' it (iAdminMobileSSL) is its one client.
    Public Class Server
        Inherits iAdminWWW.Server

        Public Sub New(ByVal Port As Integer, ByVal VirtualPath As String, ByVal PhysicalPath As String)
            MyBase.New(Port, VirtualPath, PhysicalPath)
            ' This is set after the base constructor runs, and Accept reads it for each request.
            LoopbackOnly = True
        End Sub

    End Class

End Namespace
