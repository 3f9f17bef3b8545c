' Lets the user name a computer and lists its WMI settings, namespaces and providers in Diag_Box,
' using late-bound COM calls through WMI moniker strings. Option Strict Off is what allows those
' late-bound calls on Object variables. On load, the computer field is set to "LocalMachine". The
' Run handler clears the box and then runs three queries in a fixed order, appending text as it
' goes.
Option Strict Off
Option Explicit On 
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports UtilityLibrary.CommonFunctions
Namespace iAdminMobile
Public Class IM_Diagnostics

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Diag_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Diag_Close.Click
        Close()
    End Sub

    Private Sub Diag_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Diag_Run.Click
        Dim strComputer As String = Diag_Computer.Text
        ' The comparison ignores case, so "localmachine" also maps to ".", the WMI moniker form
        ' for the local computer; any other text is used as a host name.
        If LCase(strComputer) = LCase("LocalMachine") Then
            strComputer = "."
        End If

        Dim objLoop As Object, objNS1 As Object, objNSes As Object, objProv As Object, objProvs As Object

        Diag_Box.Text = ""
        Dim intLoop As Integer = 0
        '----------------------------------------------
        Diag_Box.Text += "---------- Enumerate WMI Settings ----------" + vbCrLf

        intLoop = 0
        ' Impersonation makes the remote query run under the caller's identity. If the computer
        ' can't be reached, GetObject raises an exception, and nothing in this handler catches it.
        objNS1 = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")

        ' Win32_WMISetting normally has a single instance, so this loop usually writes one block
        ' of settings.
        objLoop = objNS1.ExecQuery("Select * from Win32_WMISetting")
        For Each objProv In objLoop
            Diag_Box.Text += "Default namespace: " & objProv.ASPScriptDefaultNamespace & vbCrLf
            Diag_Box.Text += "Backup interval: " & objProv.BackupInterval & vbCrLf
            Diag_Box.Text += "Last backup: " & objProv.BackupLastTime & vbCrLf
            Diag_Box.Text += "Build version: " & objProv.BuildVersion & vbCrLf
            Diag_Box.Text += "Repository directory: " & objProv.DatabaseDirectory & vbCrLf
            Diag_Box.Text += "Enable events: " & objProv.EnableEvents & vbCrLf
            Diag_Box.Text += "High threshold on client objects: " & objProv.HighThresholdOnClientObjects & vbCrLf
            Diag_Box.Text += "High threshold on events: " & objProv.HighThresholdOnEvents & vbCrLf
            Diag_Box.Text += "Installation folder: " & objProv.InstallationDirectory & vbCrLf
            Diag_Box.Text += "Logging folder: " & objProv.LoggingDirectory & vbCrLf
            Diag_Box.Text += "Logging level: " & objProv.LoggingLevel & vbCrLf
            Diag_Box.Text += "Low threshold on client objects: " & objProv.LowThresholdOnClientObjects & vbCrLf
            Diag_Box.Text += "Low threshold on events: " & objProv.LowThresholdOnEvents & vbCrLf
            Diag_Box.Text += "Maximum log file size: " & objProv.MaxLogFileSize & vbCrLf
            Diag_Box.Text += "Maximum wait time on client objects: " & objProv.MaxWaitOnClientObjects & vbCrLf
            Diag_Box.Text += "Maximum wait time on events: " & objProv.MaxWaitOnEvents & vbCrLf
            Diag_Box.Text += "MOF Self-install folder: " & objProv.MofSelfInstallDirectory & vbCrLf

            ' Loops from index 0 to the upper bound inclusive, so three MOF entries print indices
            ' 0 to 2. This reuses intLoop, which is why the reset earlier doesn't matter.
            For intLoop = 0 To UBound(objProv.AutorecoverMofs)
                Diag_Box.Text += "Autorecover MOF: " & objProv.AutorecoverMofs(intLoop) & vbCrLf
            Next
        Next

        Diag_Box.Text += vbCrLf

        '----------------------------------------------
        Diag_Box.Text += "---------- Enumerate WMI Namespaces ----------" + vbCrLf

        ' Binds to root without an explicit impersonation level and queries only the namespaces
        ' directly under root, not nested ones.
        objNS1 = GetObject("winmgmts:\\" & strComputer & "\root")

        objNSes = objNS1.InstancesOf("__NAMESPACE")
        For Each objProv In objNSes
            Diag_Box.Text += objProv.Name & vbCrLf
        Next

        Diag_Box.Text += vbCrLf

        '----------------------------------------------
        Diag_Box.Text += "---------- Enumerate WMI Providers ----------" + vbCrLf

        objNS1 = GetObject("winmgmts:\\" & strComputer & "\root\cimv2")

        ' Lists only the providers registered in root\cimv2, not those in other namespaces.
        objProvs = objNS1.InstancesOf("__Win32Provider")
        For Each objProv In objProvs
            Diag_Box.Text += objProv.Name & vbCrLf
        Next
    End Sub

    Private Sub IM_Diagnostics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Run_Click turns this default into "." before building any moniker.
        Diag_Computer.Text = "LocalMachine"
    End Sub
End Class
End Namespace
