' Handlers for the form's server-log and config buttons open per-service logs in Notepad, pick a
' config XML file, copy it into a results log and reopen that log. The browse handler fills
' configPath, which the analyze handler reads. The analyze handler writes ServerConfig.log in the
' startup folder, which the view handler then opens, so view expects analyze to have run first.
Imports System.IO
Partial Public Class Main

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As in Evaluate, Namespace and Class together take precedence over Service Name; with neither
    ''' nothing opens. The log is expected as "&lt;text&gt;.log" in the tool's startup folder.
    ''' </summary>
    Private Sub servLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles servLog.Click
        Dim logOpen As New Process
        ' Example: Namespace "A" and Class "B" open StartupPath\B.log, because the namespace text
        ' never becomes part of the file name.
        If servNamespace.Text <> "" And servClass.Text <> "" Then

            logOpen.StartInfo.FileName = "notepad.exe"
            ' The surrounding quotes keep a startup path with spaces as a single Notepad argument.
            logOpen.StartInfo.Arguments = """" & Application.StartupPath & "\" & servClass.Text & ".log"""
            logOpen.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            logOpen.Start()

        ElseIf servName.Text <> "" Then

            logOpen.StartInfo.FileName = "notepad.exe"
            logOpen.StartInfo.Arguments = """" & Application.StartupPath & "\" & servName.Text & ".log"""
            logOpen.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            logOpen.Start()

        End If
    End Sub

    Private Sub configBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles configBrowse.Click
        Dim fileName As String = ""

        With OFD
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "xml"
            .DereferenceLinks = True
            .Filter = "iAdmin Mobile XML Config File (*.xml)|*.xml"
            .Multiselect = False
            .RestoreDirectory = False
            .ShowHelp = False
            .ShowReadOnly = False
            .Title = "Select a iAdmin Mobile ServerConfig XML file to open"
            .ValidateNames = True

            ' On Cancel, fileName stays empty and falls through to the error below.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                fileName = .FileName
            End If
        End With

        If fileName = "" Then
            MsgBox("Error: You must supply a iAdmin Mobile XML file to analyze.", MsgBoxStyle.Exclamation, "Error")
            ' Clearing the box stops Analyze from reusing a previously chosen path.
            configPath.Text = ""
        Else
            configPath.Text = fileName
        End If

    End Sub

    Private Sub configAnalyze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles configAnalyze.Click

        Try
            ' An empty or missing path makes this throw, and the Catch below reports it.
            Dim configfileReader As New StreamReader(configPath.Text)
            Dim resultsFile As StreamWriter
            Dim results As String = configfileReader.ReadToEnd
            configfileReader.Close()

            ' This overwrites any earlier ServerConfig.log rather than appending to it.
            resultsFile = New StreamWriter(Application.StartupPath & "\ServerConfig.log")

            resultsFile.Write(results)
            resultsFile.Close()
            ' The file's text is shown exactly as read, with no parsing.
            configResults.Text = results

        Catch ex As Exception
            MsgBox("Error: " & ex.Message & " Please check your file path.", MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub configView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles configView.Click
        Dim logOpen As New Process

        logOpen.StartInfo.FileName = "notepad.exe"
        logOpen.StartInfo.Arguments = """" & Application.StartupPath & "\ServerConfig.log"""
        logOpen.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        logOpen.Start()

    End Sub

End Class
