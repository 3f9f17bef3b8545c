Imports System.ServiceProcess
Imports System.Xml


''' <summary>
''' Windows service that serves the MMP folder through either the secure or the plain embedded web
''' server, chosen by ServerConfig.xml.
''' </summary>
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase

    Dim iAdminWWW As iAdminWWW.Server
    Dim iAdminSecureWWW as iAdminSecureWWW.server

    Dim SERVER_PORT As Integer
    Dim iAdminLog As New iAdminLog.iAdminLog

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        ' This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Public Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object. For example,
        '
        '   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondUserService}
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private Components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'Service1
        '
        Me.CanShutdown = True
        Me.ServiceName = "iAdminMobile"

    End Sub

#End Region

    Overloads Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)

        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf OnThreadException

        Dim xmlServerConfig As New XmlDocument
        Dim xmlNodeSearch As XmlNode

        Try
            ' StartupPath is the folder of the service executable, so the config is found there
            ' whatever the working directory is.
            xmlServerConfig.Load(System.Windows.Forms.Application.StartupPath & "\ServerConfig.xml")
            xmlNodeSearch = xmlServerConfig.SelectSingleNode("//ServerPort")
            ' The text is converted to Integer implicitly. A missing node or non-numeric text is
            ' caught below and SERVER_PORT stays 0.
            SERVER_PORT = xmlNodeSearch.InnerText
        Catch
            iAdminLog.WriteLogEntry("ERROR", "IAM Service", "Error occured while loading ServerConfig.xml")
        End Try

        ' This runs even if loading failed. A missing SSLEnable node throws here and is logged by
        ' the catch below.
        Try
            '=============================================================================
            '           Start the iAdminSecureWWW Serivces
            '=============================================================================
            
            xmlNodeSearch = xmlServerConfig.SelectSingleNode("//SSLEnable")

            ' This is an exact string match. Any other value, including an empty one, starts the
            ' plain server.
            If xmlNodeSearch.InnerText = "True" Then
                iAdminLog.WriteLogEntry("INFO", "IAM Service", "Starting the iAdminSecureWWW Services...")
                ' The web root is the MMP folder beside the executable, served at the virtual path
                ' "/".
                iAdminSecureWWW = New iAdminSecureWWW.Server(SERVER_PORT, "/", System.Windows.Forms.Application.StartupPath & "\MMP")
                iAdminSecureWWW.Start()
                iAdminLog.WriteLogEntry("INFO", "IAM Service", "The iAdminSecureWWW Services have started successfully.")
            Else
                '=============================================================================
                '           Start the iAdminWWW Serivces
                '=============================================================================
                iAdminLog.WriteLogEntry("INFO", "IAM Service", "Starting the iAdminWWW Services...")
                iAdminWWW = New iAdminWWW.Server(SERVER_PORT, "/", System.Windows.Forms.Application.StartupPath & "\MMP")
                iAdminWWW.Start()
                iAdminLog.WriteLogEntry("INFO", "IAM Service", "The iAdminWWW Services have started successfully.")
            End If

        Catch ex As Exception
            iAdminLog.WriteLogEntry("ERROR", "IAM Service", "Error while loading the iAdminWWW services: " & ex.Message)
            Throw
        End Try

    End Sub

    Protected Overrides Sub OnStop()
        ' Any exception while stopping, including from the log writes, is swallowed, so OnStop
        ' always returns normally.
        Try
            iAdminLog.WriteLogEntry("INFO", "IAM Service", "The iAdminWWW Services are stopping...")
            If iAdminWWW Is Nothing Then iAdminSecureWWW.Stop() Else iAdminWWW.Stop()
            iAdminLog.WriteLogEntry("INFO", "IAM Service", "The iAdminWWW Serives have stopped successfully.")
        Catch
        End Try
    End Sub

    Friend Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
        Dim e As Exception = t.Exception

        If TypeOf e Is ApplicationException Then
            'Potentially we could handle the resulting error here
        ElseIf TypeOf e Is ArithmeticException Then
        ElseIf TypeOf e Is SystemException Then
        End If

        ' Every exception type, matched above or not, reaches this same log entry.
        iAdminLog.WriteLogEntry("ERROR", "IAM Service", "Global Exception Trap: " & e.Message)
    End Sub

End Class
