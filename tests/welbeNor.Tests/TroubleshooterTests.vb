' The troubleshooter's form under the display, driven through its own button handlers.
Imports System.Reflection

Public Class TroubleshooterTests
    Implements IDisposable

    Private ReadOnly Form As New welbeNor.Main

    Private Function Box(Name As String) As TextBox
        Return CType(Form.Controls.Find(Name, True)(0), TextBox)
    End Function

    ' Clicks the button as a person would, through the form's Handles wiring.
    Private Sub Click(Name As String)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.Controls.Find(Name, True)(0), New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub AnalyzeShowsAndSavesACopyOfTheConfiguration()
        Dim Config As String = Path.Combine(Path.GetTempPath(), "welbeNorTests.xml")
        File.WriteAllText(Config, "<ServerConfig><ServerPort>1980</ServerPort></ServerConfig>")
        Box("configPath").Text = Config
        Click("configAnalyze")
        Assert.Equal("<ServerConfig><ServerPort>1980</ServerPort></ServerConfig>", Box("configResults").Text)
        Assert.Equal(Box("configResults").Text, File.ReadAllText(Path.Combine(Application.StartupPath, "ServerConfig.log")))
    End Sub

    ' Evaluate with the server name (a class without a namespace does not count): the report from
    ' the Windows server stand-in's data, which View Log then shows.
    <Fact>
    Public Sub EvaluateReportsTheServerAndSavesTheReport()
        Box("servName").Text = "WINSRV1"
        Box("servClass").Text = "Win32_Process"
        Click("servEval")
        Dim Report As String = Box("servResult").Text
        Assert.StartsWith("----- Enumerate WMI Settings -----" & vbCrLf & "Default namespace: ", Report)
        Assert.Contains("Build version: 3790.0000" & vbCrLf, Report)
        Assert.Contains("Autorecover MOF: C:\WINDOWS\system32\WBEM\msiprov.mof" & vbCrLf, Report)
        Assert.Contains("----- Enumerate WMI Providers -----" & vbCrLf & "CIMWin32" & vbCrLf & "MSIProv" & vbCrLf, Report)
        Assert.Contains("----- Enumerating WMI Namespaces -----" & vbCrLf & "default" & vbCrLf & "cimv2" & vbCrLf, Report)
        Assert.Contains("----- Enumerating cimv2 Namespace -----" & vbCrLf & "Win32_ComputerSystem" & vbCrLf, Report)
        Assert.Contains("Win32_Service" & vbCrLf, Report)
        Assert.Contains("----- Enumerate Computer Properties -----" & vbCrLf & "BootupState: Normal boot" & vbCrLf, Report)
        Assert.Contains("IPAddress: 192.168.1.10" & vbCrLf, Report)
        Assert.Contains("DHCPServer: 10.0.0.1" & vbCrLf, Report)
        Assert.Equal(Report, File.ReadAllText(Path.Combine(Application.StartupPath, "WINSRV1.log")))
        Assert.Equal({Application.StartupPath & "\WINSRV1.log"}, Started("notepad.exe", Sub() Click("servLog")))
    End Sub

    ' Evaluate with a namespace and a class: every instance's properties, saved under the class name.
    <Fact>
    Public Sub EvaluateWithAClassListsEveryInstance()
        Box("servName").Text = "WINSRV1"
        Box("servNamespace").Text = "cimv2"
        Box("servClass").Text = "Win32_Service"
        Click("servEval")
        Dim Report As String = Box("servResult").Text
        Assert.DoesNotContain("ERROR", Report)
        Assert.StartsWith("----- Win32_Service Results -----" & vbCrLf & "Name: Spooler" & vbCrLf, Report)
        Assert.Contains("Name: BackupAgent" & vbCrLf & "DisplayName: Backup Agent" & vbCrLf, Report)
        Assert.Contains("State: Stopped" & vbCrLf, Report)
        Assert.Equal(Report, File.ReadAllText(Path.Combine(Application.StartupPath, "Win32_Service.log")))
    End Sub

    ' A server that does not answer: both kinds of run say so first, and the report still follows.
    <Fact>
    Public Sub FailedConnectionIsReported()
        Box("servName").Text = "NoSuchServer"
        Click("servEval")
        Assert.StartsWith("ERROR - Number: ", Box("servResult").Text)
        Assert.Contains("----- Enumerate WMI Settings -----", Box("servResult").Text)
        Box("servNamespace").Text = "cimv2"
        Box("servClass").Text = "Win32_Service"
        Click("servEval")
        Assert.StartsWith("ERROR - Number: ", Box("servResult").Text)
        Assert.Contains("----- Win32_Service Results -----", Box("servResult").Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub
End Class
