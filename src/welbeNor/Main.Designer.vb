Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Main))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabTroubleshooter = New System.Windows.Forms.TabControl
        Me.tabMainMenu = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.tabConfigDoc = New System.Windows.Forms.TabPage
        Me.configAnalyze = New System.Windows.Forms.Button
        Me.configView = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.configResults = New System.Windows.Forms.TextBox
        Me.configBrowse = New System.Windows.Forms.Button
        Me.configPath = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.tabInstallTroubleshoot = New System.Windows.Forms.TabPage
        Me.msiViewLog = New System.Windows.Forms.Button
        Me.msiInstall = New System.Windows.Forms.Button
        Me.msiBrowse = New System.Windows.Forms.Button
        Me.msiPath = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.tabKnownIssues = New System.Windows.Forms.TabPage
        Me.WB = New AxSHDocVw.AxWebBrowser
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.tabServerTroubleshoot = New System.Windows.Forms.TabPage
        Me.servClass = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.servNamespace = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.servLog = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.servResult = New System.Windows.Forms.TextBox
        Me.servEval = New System.Windows.Forms.Button
        Me.servName = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.tabTroubleshooter.SuspendLayout()
        Me.tabMainMenu.SuspendLayout()
        Me.tabConfigDoc.SuspendLayout()
        Me.tabInstallTroubleshoot.SuspendLayout()
        Me.tabKnownIssues.SuspendLayout()
        CType(Me.WB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabServerTroubleshoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(185, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(248, 56)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'tabTroubleshooter
        '
        Me.tabTroubleshooter.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabTroubleshooter.Controls.Add(Me.tabMainMenu)
        Me.tabTroubleshooter.Controls.Add(Me.tabInstallTroubleshoot)
        Me.tabTroubleshooter.Controls.Add(Me.tabServerTroubleshoot)
        Me.tabTroubleshooter.Controls.Add(Me.tabConfigDoc)
        Me.tabTroubleshooter.Controls.Add(Me.tabKnownIssues)
        Me.tabTroubleshooter.Location = New System.Drawing.Point(0, 0)
        Me.tabTroubleshooter.Name = "tabTroubleshooter"
        Me.tabTroubleshooter.SelectedIndex = 0
        Me.tabTroubleshooter.Size = New System.Drawing.Size(448, 384)
        Me.tabTroubleshooter.TabIndex = 1
        '
        'tabMainMenu
        '
        Me.tabMainMenu.BackColor = System.Drawing.Color.White
        Me.tabMainMenu.Controls.Add(Me.Label9)
        Me.tabMainMenu.Controls.Add(Me.Label8)
        Me.tabMainMenu.Controls.Add(Me.Label7)
        Me.tabMainMenu.Controls.Add(Me.PictureBox2)
        Me.tabMainMenu.Controls.Add(Me.PictureBox1)
        Me.tabMainMenu.Location = New System.Drawing.Point(4, 25)
        Me.tabMainMenu.Name = "tabMainMenu"
        Me.tabMainMenu.Size = New System.Drawing.Size(440, 355)
        Me.tabMainMenu.TabIndex = 4
        Me.tabMainMenu.Text = "Main Menu"
        '
        'Label9
        '
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(73, 328)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(367, 24)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "w w w . v e n d o r . e x a m p l e"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(99, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(352, 96)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "This application is designed to troubleshoot multiple aspects of your obnoRo Mobile installation. You can submit the results of the troubleshooter to support@vendor.example for additional assistance."
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(89, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(334, 24)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "obnoRo Mobile Troubleshooter"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 26)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(77, 301)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'tabConfigDoc
        '
        Me.tabConfigDoc.BackColor = System.Drawing.Color.White
        Me.tabConfigDoc.Controls.Add(Me.configAnalyze)
        Me.tabConfigDoc.Controls.Add(Me.configView)
        Me.tabConfigDoc.Controls.Add(Me.Label18)
        Me.tabConfigDoc.Controls.Add(Me.configResults)
        Me.tabConfigDoc.Controls.Add(Me.configBrowse)
        Me.tabConfigDoc.Controls.Add(Me.configPath)
        Me.tabConfigDoc.Controls.Add(Me.Label17)
        Me.tabConfigDoc.Controls.Add(Me.PictureBox6)
        Me.tabConfigDoc.Location = New System.Drawing.Point(4, 25)
        Me.tabConfigDoc.Name = "tabConfigDoc"
        Me.tabConfigDoc.Size = New System.Drawing.Size(440, 355)
        Me.tabConfigDoc.TabIndex = 2
        Me.tabConfigDoc.Text = "Configuration Analyzer"
        '
        'configAnalyze
        '
        Me.configAnalyze.BackColor = System.Drawing.SystemColors.Control
        Me.configAnalyze.Cursor = System.Windows.Forms.Cursors.Hand
        Me.configAnalyze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.configAnalyze.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.configAnalyze.Location = New System.Drawing.Point(179, 139)
        Me.configAnalyze.Name = "configAnalyze"
        Me.configAnalyze.Size = New System.Drawing.Size(88, 30)
        Me.configAnalyze.TabIndex = 22
        Me.configAnalyze.Text = "Analyze"
        '
        'configView
        '
        Me.configView.BackColor = System.Drawing.SystemColors.Control
        Me.configView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.configView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.configView.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.configView.Location = New System.Drawing.Point(347, 326)
        Me.configView.Name = "configView"
        Me.configView.Size = New System.Drawing.Size(87, 24)
        Me.configView.TabIndex = 21
        Me.configView.Text = "View Log"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(7, 168)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(106, 14)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Results:"
        '
        'configResults
        '
        Me.configResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.configResults.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.configResults.Location = New System.Drawing.Point(8, 185)
        Me.configResults.Multiline = True
        Me.configResults.Name = "configResults"
        Me.configResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.configResults.Size = New System.Drawing.Size(426, 135)
        Me.configResults.TabIndex = 18
        Me.configResults.Text = ""
        Me.configResults.WordWrap = False
        '
        'configBrowse
        '
        Me.configBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.configBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.configBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.configBrowse.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.configBrowse.Location = New System.Drawing.Point(347, 104)
        Me.configBrowse.Name = "configBrowse"
        Me.configBrowse.Size = New System.Drawing.Size(62, 23)
        Me.configBrowse.TabIndex = 13
        Me.configBrowse.Text = "Browse"
        '
        'configPath
        '
        Me.configPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.configPath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.configPath.Location = New System.Drawing.Point(29, 104)
        Me.configPath.Name = "configPath"
        Me.configPath.Size = New System.Drawing.Size(313, 23)
        Me.configPath.TabIndex = 12
        Me.configPath.Text = "C:\Program Files\obnoRo Mobile\ServerConfig.xml"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(28, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(394, 30)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Browse to the ServerConfig.xml file. This file is typically located in the C:\Program Files\obnoRo Mobile directory."
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(185, 5)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(248, 52)
        Me.PictureBox6.TabIndex = 3
        Me.PictureBox6.TabStop = False
        '
        'tabInstallTroubleshoot
        '
        Me.tabInstallTroubleshoot.BackColor = System.Drawing.Color.White
        Me.tabInstallTroubleshoot.Controls.Add(Me.msiViewLog)
        Me.tabInstallTroubleshoot.Controls.Add(Me.msiInstall)
        Me.tabInstallTroubleshoot.Controls.Add(Me.msiBrowse)
        Me.tabInstallTroubleshoot.Controls.Add(Me.msiPath)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label6)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label5)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label4)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label3)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label2)
        Me.tabInstallTroubleshoot.Controls.Add(Me.Label1)
        Me.tabInstallTroubleshoot.Controls.Add(Me.PictureBox4)
        Me.tabInstallTroubleshoot.Location = New System.Drawing.Point(4, 25)
        Me.tabInstallTroubleshoot.Name = "tabInstallTroubleshoot"
        Me.tabInstallTroubleshoot.Size = New System.Drawing.Size(440, 355)
        Me.tabInstallTroubleshoot.TabIndex = 5
        Me.tabInstallTroubleshoot.Text = "Installation Troubleshooter"
        '
        'msiViewLog
        '
        Me.msiViewLog.BackColor = System.Drawing.SystemColors.Control
        Me.msiViewLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.msiViewLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.msiViewLog.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msiViewLog.Location = New System.Drawing.Point(208, 315)
        Me.msiViewLog.Name = "msiViewLog"
        Me.msiViewLog.Size = New System.Drawing.Size(92, 31)
        Me.msiViewLog.TabIndex = 13
        Me.msiViewLog.Text = "View Log"
        '
        'msiInstall
        '
        Me.msiInstall.BackColor = System.Drawing.SystemColors.Control
        Me.msiInstall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.msiInstall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.msiInstall.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msiInstall.Location = New System.Drawing.Point(195, 210)
        Me.msiInstall.Name = "msiInstall"
        Me.msiInstall.Size = New System.Drawing.Size(117, 31)
        Me.msiInstall.TabIndex = 11
        Me.msiInstall.Text = "Start Install"
        '
        'msiBrowse
        '
        Me.msiBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.msiBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.msiBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.msiBrowse.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msiBrowse.Location = New System.Drawing.Point(367, 111)
        Me.msiBrowse.Name = "msiBrowse"
        Me.msiBrowse.Size = New System.Drawing.Size(62, 23)
        Me.msiBrowse.TabIndex = 10
        Me.msiBrowse.Text = "Browse"
        '
        'msiPath
        '
        Me.msiPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.msiPath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msiPath.Location = New System.Drawing.Point(107, 111)
        Me.msiPath.Name = "msiPath"
        Me.msiPath.Size = New System.Drawing.Size(256, 23)
        Me.msiPath.TabIndex = 9
        Me.msiPath.Text = "C:\obnoRo Mobile Setup\obnoRoMobile2004.msi"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(104, 260)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(321, 48)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "If the installation did not complete successfully, E-Mail us the contents of the log file that was generated. You can view the log by clicking the View Log button."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(105, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(327, 46)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "After you have completed Step 1, Click the install button. If the installation completes successfully, you do not need to complete step 3."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(105, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(320, 30)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Browse to the obnoRoMobile2004.msi file, typically located in the C:\obnoRo Mobile Setup directory."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 257)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 32)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Step 3"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 32)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Step 2"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Step 1"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(185, 5)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(248, 52)
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'tabKnownIssues
        '
        Me.tabKnownIssues.BackColor = System.Drawing.Color.White
        Me.tabKnownIssues.Controls.Add(Me.WB)
        Me.tabKnownIssues.Controls.Add(Me.PictureBox8)
        Me.tabKnownIssues.Location = New System.Drawing.Point(4, 25)
        Me.tabKnownIssues.Name = "tabKnownIssues"
        Me.tabKnownIssues.Size = New System.Drawing.Size(440, 355)
        Me.tabKnownIssues.TabIndex = 6
        Me.tabKnownIssues.Text = "Known Issues"
        '
        'WB
        '
        Me.WB.ContainingControl = Me
        Me.WB.Enabled = True
        Me.WB.Location = New System.Drawing.Point(8, 60)
        Me.WB.OcxState = CType(resources.GetObject("WB.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WB.Size = New System.Drawing.Size(424, 292)
        Me.WB.TabIndex = 5
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(185, 5)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(248, 52)
        Me.PictureBox8.TabIndex = 4
        Me.PictureBox8.TabStop = False
        '
        'tabServerTroubleshoot
        '
        Me.tabServerTroubleshoot.BackColor = System.Drawing.Color.White
        Me.tabServerTroubleshoot.Controls.Add(Me.servClass)
        Me.tabServerTroubleshoot.Controls.Add(Me.Label20)
        Me.tabServerTroubleshoot.Controls.Add(Me.servNamespace)
        Me.tabServerTroubleshoot.Controls.Add(Me.Label19)
        Me.tabServerTroubleshoot.Controls.Add(Me.servLog)
        Me.tabServerTroubleshoot.Controls.Add(Me.Label11)
        Me.tabServerTroubleshoot.Controls.Add(Me.servResult)
        Me.tabServerTroubleshoot.Controls.Add(Me.servEval)
        Me.tabServerTroubleshoot.Controls.Add(Me.servName)
        Me.tabServerTroubleshoot.Controls.Add(Me.Label10)
        Me.tabServerTroubleshoot.Controls.Add(Me.PictureBox5)
        Me.tabServerTroubleshoot.Controls.Add(Me.Label12)
        Me.tabServerTroubleshoot.Location = New System.Drawing.Point(4, 25)
        Me.tabServerTroubleshoot.Name = "tabServerTroubleshoot"
        Me.tabServerTroubleshoot.Size = New System.Drawing.Size(440, 355)
        Me.tabServerTroubleshoot.TabIndex = 1
        Me.tabServerTroubleshoot.Text = "Server Troubleshooter"
        '
        'servClass
        '
        Me.servClass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.servClass.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servClass.Location = New System.Drawing.Point(267, 127)
        Me.servClass.Name = "servClass"
        Me.servClass.Size = New System.Drawing.Size(150, 23)
        Me.servClass.TabIndex = 21
        Me.servClass.Text = ""
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(233, 132)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 17)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "Class:"
        '
        'servNamespace
        '
        Me.servNamespace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.servNamespace.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servNamespace.Location = New System.Drawing.Point(137, 127)
        Me.servNamespace.Name = "servNamespace"
        Me.servNamespace.Size = New System.Drawing.Size(90, 23)
        Me.servNamespace.TabIndex = 18
        Me.servNamespace.Text = ""
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(66, 131)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(74, 17)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Namespace:"
        '
        'servLog
        '
        Me.servLog.BackColor = System.Drawing.SystemColors.Control
        Me.servLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.servLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.servLog.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servLog.Location = New System.Drawing.Point(346, 325)
        Me.servLog.Name = "servLog"
        Me.servLog.Size = New System.Drawing.Size(87, 24)
        Me.servLog.TabIndex = 17
        Me.servLog.Text = "View Log"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 157)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(424, 14)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Results:"
        '
        'servResult
        '
        Me.servResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.servResult.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servResult.Location = New System.Drawing.Point(7, 174)
        Me.servResult.Multiline = True
        Me.servResult.Name = "servResult"
        Me.servResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.servResult.Size = New System.Drawing.Size(426, 144)
        Me.servResult.TabIndex = 14
        Me.servResult.Text = ""
        Me.servResult.WordWrap = False
        '
        'servEval
        '
        Me.servEval.BackColor = System.Drawing.SystemColors.Control
        Me.servEval.Cursor = System.Windows.Forms.Cursors.Hand
        Me.servEval.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.servEval.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servEval.Location = New System.Drawing.Point(305, 97)
        Me.servEval.Name = "servEval"
        Me.servEval.Size = New System.Drawing.Size(87, 23)
        Me.servEval.TabIndex = 13
        Me.servEval.Text = "Evaluate"
        '
        'servName
        '
        Me.servName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.servName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.servName.Location = New System.Drawing.Point(42, 97)
        Me.servName.Name = "servName"
        Me.servName.Size = New System.Drawing.Size(256, 23)
        Me.servName.TabIndex = 12
        Me.servName.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(41, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(330, 30)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Entire the computer name, DNS name, or IP address of the remote server. Click Evaluate to begin troubleshooting. "
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(185, 5)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(248, 52)
        Me.PictureBox5.TabIndex = 3
        Me.PictureBox5.TabStop = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 131)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 17)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "(Optional)"
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(447, 383)
        Me.Controls.Add(Me.tabTroubleshooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " obnoRo Mobile Troubleshooter"
        Me.tabTroubleshooter.ResumeLayout(False)
        Me.tabMainMenu.ResumeLayout(False)
        Me.tabConfigDoc.ResumeLayout(False)
        Me.tabInstallTroubleshoot.ResumeLayout(False)
        Me.tabKnownIssues.ResumeLayout(False)
        CType(Me.WB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabServerTroubleshoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
