' Sets up HTTPS for the application in three button-driven steps, using tools and files in the SSL
' folder under the startup path. Step one regenerates a certificate, key and CA certificate with
' gencert.exe and copies them into ssl.crt and ssl.key. Step two opens sproxy.conf in Notepad.
' Step three starts an existing iAdminMobileSSL service and opens a browser, or runs orenosp.exe
' and then starts SC. The steps share nothing but SC and the files in the SSL folder.
Imports MagicLibrary.MagicDatabase
Imports MagicLibrary.MagicEncryption
Imports MagicLibrary.MagicString
Imports iAdminCL.Base
Imports iAdminCL.Functions
Imports System.Security.Cryptography
Imports System.Windows.Forms.SystemInformation
Namespace iAdminMobile
Public Class IM_ConfigureSSL

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub SSL_Step1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSL_Step1.Click
        'Step ONE!
        Try
            ' Any failure to stop SC is ignored, so regeneration still goes ahead.
            Me.SC.Stop()
        Catch ex As Exception
        End Try
        Try
            ' One Try covers all three deletes, so if the first throws, for example because myca
            ' is missing, the other two folders are left in place.
            System.IO.Directory.Delete(Application.StartupPath & "\SSL\myca", True)
            System.IO.Directory.Delete(Application.StartupPath & "\SSL\ssl.crt", True)
            System.IO.Directory.Delete(Application.StartupPath & "\SSL\ssl.key", True)
        Catch ex As Exception
        End Try

        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = Application.StartupPath & "\SSL\gencert.exe"
        p.StartInfo.Arguments = "-gen -0 -f"
        p.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "SSL")
        p.Start()
        ' The wait is needed because the copies below read files that gencert writes into myca.
        p.WaitForExit()
        p.Dispose()

        ' CreateDirectory does nothing if the folder already exists, so this works whether or not
        ' the deletes above succeeded.
        System.IO.Directory.CreateDirectory(Application.StartupPath & "\SSL\ssl.crt")
        System.IO.Directory.CreateDirectory(Application.StartupPath & "\SSL\ssl.key")

        ' Overwrite is set so that files left over from a skipped delete are replaced.
        System.IO.File.Copy(Application.StartupPath & "\SSL\myca\cert001.pem", Application.StartupPath & "\SSL\ssl.crt\server.crt", True)
        System.IO.File.Copy(Application.StartupPath & "\SSL\myca\key001.pem", Application.StartupPath & "\SSL\ssl.key\server.key", True)
        System.IO.File.Copy(Application.StartupPath & "\SSL\myca\cacert.pem", Application.StartupPath & "\SSL\ssl.crt\ca.crt", True)
        ' After copying, myca is removed and only the copies in ssl.crt and ssl.key remain.
        System.IO.Directory.Delete(Application.StartupPath & "\SSL\myca", True)
    End Sub

    Private Sub SSL_Step2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSL_Step2.Click
        'Step TWO!
        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = "notepad.exe"
        ' The path is quoted so that a startup path with spaces reaches Notepad as one argument.
        p.StartInfo.Arguments = """" & Application.StartupPath & "\SSL\sproxy.conf"""
        p.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "SSL")
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
        ' Blocks the dialog until the editor is closed.
        p.WaitForExit()
        p.Dispose()
    End Sub

    Private Sub SSL_Step3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSL_Step3.Click
        'Step THREE!
        Dim Svcc As ServiceProcess.ServiceController
        ' If the service already exists it is started, unless it runs already, and tested. The
        ' install path below does not open the test browser.
        For Each Svcc In ServiceProcess.ServiceController.GetServices
            If Svcc.ServiceName = "iAdminMobileSSL" Then
                If Svcc.Status = ServiceProcess.ServiceControllerStatus.Stopped Then Svcc.Start()
                SSL_Test()
                Exit Sub
            End If
        Next
        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = Application.StartupPath & "\SSL\orenosp.exe"
        p.StartInfo.Arguments = "-kc iAdminMobileSSL"
        p.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "SSL")
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
        ' orenosp must finish before SC.Start is called, and an error from that start is shown in
        ' a message box instead of being raised.
        p.WaitForExit()
        p.Dispose()
        Try
            Me.SC.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub SSL_Test()
        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = "iexplore.exe"
        p.StartInfo.Arguments = "https://" & Environment.MachineName
        p.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        p.Start()
        p.Dispose()
    End Sub

    Private Sub SSL_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSL_Close.Click
        Close()
    End Sub
End Class
End Namespace
