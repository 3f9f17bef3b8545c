Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for COM-based pieces such as ActiveX
    ''' controls and common file dialogs. Without this attribute they can fail when they are created
    ''' or shown.
    ''' </summary>
    <STAThread()> _
    Shared Sub Main()
        ' Launch the application.
        Application.Run(New Main)
    End Sub

    ''' <summary>
    ''' Every control field below is declared without an initializer, so it stays Nothing until
    ''' InitializeComponent assigns it. Any constructor code that touches those fields must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' must not be touched. The components field stays Nothing if no container was ever
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs last, so the form's own window handle and child controls are released
        ' after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance to such a
    ''' field detaches the event handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tabMainMenu As System.Windows.Forms.TabPage
    Friend WithEvents tabConfigDoc As System.Windows.Forms.TabPage
    Friend WithEvents tabServerTroubleshoot As System.Windows.Forms.TabPage
    Friend WithEvents tabInstallTroubleshoot As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tabKnownIssues As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Unlike the tab-prefixed TabPage fields above, this one is typed as a TabControl rather than
    ''' a TabPage.
    ''' </summary>
    Friend WithEvents tabTroubleshooter As System.Windows.Forms.TabControl
    Friend WithEvents WB As AxSHDocVw.AxWebBrowser
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents msiViewLog As System.Windows.Forms.Button
    Friend WithEvents msiInstall As System.Windows.Forms.Button
    Friend WithEvents msiBrowse As System.Windows.Forms.Button
    Friend WithEvents msiPath As System.Windows.Forms.TextBox
    Friend WithEvents servLog As System.Windows.Forms.Button
    Friend WithEvents servResult As System.Windows.Forms.TextBox
    Friend WithEvents servEval As System.Windows.Forms.Button
    Friend WithEvents servName As System.Windows.Forms.TextBox
    Friend WithEvents servNamespace As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents servClass As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents configAnalyze As System.Windows.Forms.Button
    Friend WithEvents configView As System.Windows.Forms.Button
    Friend WithEvents configResults As System.Windows.Forms.TextBox
    Friend WithEvents configBrowse As System.Windows.Forms.Button
    Friend WithEvents configPath As System.Windows.Forms.TextBox

End Class
