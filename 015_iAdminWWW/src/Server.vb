' The service's embedded web server: it serves the ASP.NET application in PhysicalPath at
' VirtualPath on the framework's own hosting (ApplicationHost), taking requests from an HttpListener.
Namespace iAdminWWW

    Public Class Server
        ' Every address of the machine; iAdminSecureWWW narrows it to the loopback address.
        Protected Address As String = "*"
        Private Port As Integer, VirtualPath As String, PhysicalPath As String
        Private Host As Host

        Public Sub New(ByVal Port As Integer, ByVal VirtualPath As String, ByVal PhysicalPath As String)
            Me.Port = Port
            Me.VirtualPath = VirtualPath
            Me.PhysicalPath = PhysicalPath
        End Sub

        Public Sub Start()
            Host = ApplicationHost.CreateApplicationHost(GetType(Host), VirtualPath, PhysicalPath)
            Host.Start("http://" & Address & ":" & Port & VirtualPath.TrimEnd("/"c) & "/")
        End Sub

        Public Sub [Stop]()
            Host.Stop()
        End Sub

    End Class

    ' Lives in the application's domain and hands each request to HttpRuntime.
    Public Class Host
        Inherits MarshalByRefObject

        Private Listener As New HttpListener

        Public Sub Start(ByVal Prefix As String)
            Listener.Prefixes.Add(Prefix)
            Listener.Start()
            Listener.BeginGetContext(AddressOf Accept, Nothing)
        End Sub

        Public Sub [Stop]()
            Listener.Close()
        End Sub

        Private Sub Accept(ByVal Result As IAsyncResult)
            Dim Context As HttpListenerContext
            Try
                Context = Listener.EndGetContext(Result)
            Catch
                Exit Sub ' the listener was closed
            End Try
            Listener.BeginGetContext(AddressOf Accept, Nothing)
            HttpRuntime.ProcessRequest(New WorkerRequest(Context))
        End Sub

        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

    End Class

    ' One request and its response, over the listener's context.
    Friend Class WorkerRequest
        Inherits SimpleWorkerRequest

        Private Context As HttpListenerContext
        Private Body As Byte()

        Public Sub New(ByVal Context As HttpListenerContext)
            MyBase.New(Page(Context.Request.RawUrl), Query(Context.Request.RawUrl), Nothing)
            Me.Context = Context
            Dim Input As New MemoryStream
            Context.Request.InputStream.CopyTo(Input)
            Body = Input.ToArray()
        End Sub

        ' The page relative to the application; the application's root is IAM.aspx.
        Private Shared Function Page(ByVal RawUrl As String) As String
            Dim Path As String = HttpUtility.UrlDecode(RawUrl.Split("?"c)(0))
            Path = Path.Substring(Math.Min(Path.Length, HttpRuntime.AppDomainAppVirtualPath.TrimEnd("/"c).Length + 1))
            Return If(Path = "", "IAM.aspx", Path)
        End Function

        Private Shared Function Query(ByVal RawUrl As String) As String
            Dim At As Integer = RawUrl.IndexOf("?"c)
            Return If(At < 0, "", RawUrl.Substring(At + 1))
        End Function

        Public Overrides Function GetHttpVerbName() As String
            Return Context.Request.HttpMethod
        End Function

        Public Overrides Function GetHttpVersion() As String
            Return "HTTP/" & Context.Request.ProtocolVersion.ToString()
        End Function

        Public Overrides Function GetRawUrl() As String
            Return Context.Request.RawUrl
        End Function

        Public Overrides Function GetKnownRequestHeader(ByVal Index As Integer) As String
            Return Context.Request.Headers(GetKnownRequestHeaderName(Index))
        End Function

        Public Overrides Function GetUnknownRequestHeader(ByVal Name As String) As String
            Return Context.Request.Headers(Name)
        End Function

        Public Overrides Function GetRemoteAddress() As String
            Return Context.Request.RemoteEndPoint.Address.ToString()
        End Function

        Public Overrides Function GetRemotePort() As Integer
            Return Context.Request.RemoteEndPoint.Port
        End Function

        Public Overrides Function GetLocalAddress() As String
            Return Context.Request.LocalEndPoint.Address.ToString()
        End Function

        Public Overrides Function GetLocalPort() As Integer
            Return Context.Request.LocalEndPoint.Port
        End Function

        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return Body
        End Function

        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function

        Public Overrides Sub SendStatus(ByVal StatusCode As Integer, ByVal StatusDescription As String)
            Context.Response.StatusCode = StatusCode
            Context.Response.StatusDescription = StatusDescription
        End Sub

        Public Overrides Sub SendKnownResponseHeader(ByVal Index As Integer, ByVal Value As String)
            SendUnknownResponseHeader(GetKnownResponseHeaderName(Index), Value)
        End Sub

        Public Overrides Sub SendUnknownResponseHeader(ByVal Name As String, ByVal Value As String)
            Select Case Name
                Case "Content-Length"
                    Context.Response.ContentLength64 = CLng(Value)
                Case "Content-Type"
                    Context.Response.ContentType = Value
                Case Else
                    Context.Response.Headers.Add(Name, Value)
            End Select
        End Sub

        Public Overrides Sub SendResponseFromMemory(ByVal Data As Byte(), ByVal Length As Integer)
            Context.Response.OutputStream.Write(Data, 0, Length)
        End Sub

        Public Overrides Sub SendResponseFromFile(ByVal Filename As String, ByVal Offset As Long, ByVal Length As Long)
            Dim Data As Byte() = File.ReadAllBytes(Filename)
            Context.Response.OutputStream.Write(Data, CInt(Offset), CInt(Length))
        End Sub

        Public Overrides Sub FlushResponse(ByVal FinalFlush As Boolean)
        End Sub

        Public Overrides Sub EndOfRequest()
            Context.Response.Close()
        End Sub

    End Class

End Namespace

Namespace iAdminSecureWWW

    ' The same server on the loopback address only: the SSL proxy the console installs in front of
    ' it (iAdminMobileSSL) is its one client.
    Public Class Server
        Inherits iAdminWWW.Server

        Public Sub New(ByVal Port As Integer, ByVal VirtualPath As String, ByVal PhysicalPath As String)
            MyBase.New(Port, VirtualPath, PhysicalPath)
            Address = "127.0.0.1"
        End Sub

    End Class

End Namespace
