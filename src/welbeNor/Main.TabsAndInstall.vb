' Handles a troubleshooting form's tab switching, MSI selection, installation and log viewing.
' Choosing the "Known Issues" tab loads a support page in the WB browser control. The browse
' button fills msiPath through the OFD dialog, and the install button passes that text to msiexec,
' which writes a verbose log to Install.log in the application's startup folder. The view-log
' button opens that same file in Notepad, so it shows whatever the last install run from here
' wrote.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region

    Private Sub tabTroubleshooter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabTroubleshooter.SelectedIndexChanged
        'Run the init method for the tabpage
        Dim strTab As String = (Me.tabTroubleshooter.TabPages.Item(Me.tabTroubleshooter.SelectedIndex).Text)
        ' Tab pages are matched by caption text, so renaming the "Known Issues" page breaks this
        ' dispatch; any other caption does nothing.
        If strTab = "" Then
            'Do Nothing
        ElseIf strTab = "Known Issues" Then
            Call tabKnownIssues_Init()
        End If
    End Sub

    Private Sub tabKnownIssues_Init()
        'Load the known issues web page
        Me.Cursor = Cursors.WaitCursor
        WB.Navigate("http://www.support-docs.example/Support/Docs/Index.asp")
        ' Navigate returns before the page finishes loading, so the wait cursor shows only
        ' briefly.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Universal Form Loading
    End Sub

    Private Sub msiBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msiBrowse.Click
        'Setup for file selection
        Dim strFileName As String = ""
        With OFD
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "msi"
            .DereferenceLinks = True
            .Filter = "obnoRo Mobile MSI File (*.msi)|*.msi"
            .Multiselect = False
            .RestoreDirectory = False
            .ShowHelp = False
            .ShowReadOnly = False
            .Title = "Select a obnoRo Mobile MSI file to open"
            .ValidateNames = True
            ' A cancelled dialog leaves strFileName empty, which reaches the error below and
            ' clears msiPath.
            If .ShowDialog = DialogResult.OK Then
                'They confirmed the dialog
                strFileName = .FileName
            End If
        End With

        If strFileName = "" Then
            'The user didn't specify an MSI file
            MsgBox("Error: You must supply a obnoRo Mobile MSI file to manage.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error")
            Me.msiPath.Text = ""
        Else
            Me.msiPath.Text = strFileName
        End If
    End Sub

    Private Sub msiInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msiInstall.Click
        'Install the MSI file with a verbose installation log
        Dim msiExec As New Process
        msiExec.StartInfo.FileName = "msiexec.exe"
        ' Both paths are quoted so spaces survive; for example, msiPath C:\a b\x.msi and startup
        ' folder C:\App give /i "C:\a b\x.msi" /l*v "C:\App\Install.log".
        msiExec.StartInfo.Arguments = "/i """ & Me.msiPath.Text & """ /l*v """ & Application.StartupPath & "\Install.log"""
        msiExec.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        ' Start returns without waiting for the installer to finish.
        msiExec.Start()
    End Sub

    Private Sub msiViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msiViewLog.Click
        'View the MSI file's installation log
        Dim notePad As New Process
        notePad.StartInfo.FileName = "notepad.exe"
        notePad.StartInfo.Arguments = """" & Application.StartupPath & "\Install.log"""
        notePad.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        notePad.Start()
    End Sub

End Class
