Imports System.Configuration.Install
Imports Microsoft.Win32
Imports AxSHDocVw

Namespace iAdminMobile
Partial Public Class IM_GUI
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IM_GUI))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.iAdminLock = New Axactivelock1884.AxActiveLock
        Me.Help_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.IM_Menu_Main = New Crownwood.Magic.Controls.TabControl
        Me.IM_Tab_UsersDevices = New Crownwood.Magic.Controls.TabPage
        Me.UD_TabControl = New Crownwood.Magic.Controls.TabControl
        Me.UD_Tab_Summary = New Crownwood.Magic.Controls.TabPage
        Me.UD_Licensing = New System.Windows.Forms.Button
        Me.UD_CreateNewUser = New System.Windows.Forms.Button
        Me.UD_AddNewDevice = New System.Windows.Forms.Button
        Me.UD_NumberOfDevices = New System.Windows.Forms.Label
        Me.UD_NumberOfUsers = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.UD_Tab_UserProp = New Crownwood.Magic.Controls.TabPage
        Me.UD_UserPicker = New System.Windows.Forms.Button
        Me.UD_UserSave = New System.Windows.Forms.Button
        Me.UD_UserDelete = New System.Windows.Forms.Button
        Me.UD_UserID = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.UD_Email = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.UD_LastName = New System.Windows.Forms.TextBox
        Me.UD_FirstName = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.UD_Tab_AssignPermissions = New Crownwood.Magic.Controls.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.UD_PermissionsList = New System.Windows.Forms.CheckedListBox
        Me.UD_Tab_DevProp = New Crownwood.Magic.Controls.TabPage
        Me.UD_DeviceSave = New System.Windows.Forms.Button
        Me.UD_DeviceDelete = New System.Windows.Forms.Button
        Me.UD_IPAddress = New System.Windows.Forms.TextBox
        Me.UD_DisplayName = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.UD_Tab_DevMMP = New Crownwood.Magic.Controls.TabPage
        Me.UD_Configure = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.UD_MMP = New System.Windows.Forms.CheckedListBox
        Me.UD_Tree = New System.Windows.Forms.TreeView
        Me.Icons = New System.Windows.Forms.ImageList(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.IM_Tab_iAdminMobile = New Crownwood.Magic.Controls.TabPage
        Me.IM_WebBrowser = New AxSHDocVw.AxWebBrowser
        Me.Label23 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.IM_Tab_ServerConfig = New Crownwood.Magic.Controls.TabPage
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SC_ConfigureSSL = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SC_IPAddress = New System.Windows.Forms.Label
        Me.SC_UseDefault = New System.Windows.Forms.CheckBox
        Me.SC_UpdateConfig = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.iAdminLogView = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SC_RestartiAdmin = New System.Windows.Forms.Button
        Me.SC_LoggedOnAs = New System.Windows.Forms.Label
        Me.SC_Status = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.SC_PortNumber = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.IM_Tab_MMP = New Crownwood.Magic.Controls.TabPage
        Me.MMP_Link = New System.Windows.Forms.LinkLabel
        Me.MMP_ConfigureMMP = New System.Windows.Forms.Button
        Me.MMP_RemoveMMP = New System.Windows.Forms.Button
        Me.MMP_RegisterMMP = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.MMPList = New System.Windows.Forms.ListView
        Me.c1 = New System.Windows.Forms.ColumnHeader
        Me.c2 = New System.Windows.Forms.ColumnHeader
        Me.Label33 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MENU_GettingStarted = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MENU_iAdminMobile = New System.Windows.Forms.MenuItem
        Me.MENU_UsersDevices = New System.Windows.Forms.MenuItem
        Me.MENU_ServerConfig = New System.Windows.Forms.MenuItem
        Me.MENU_MMP = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MENU_Exit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Menu_Contents = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Menu_Diagnostics = New System.Windows.Forms.MenuItem
        Me.MENU_SSLLog = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.Menu_Licensing = New System.Windows.Forms.MenuItem
        Me.MENU_About = New System.Windows.Forms.MenuItem
        Me.SC = New System.ServiceProcess.ServiceController
        Me.Panel2.SuspendLayout()
        CType(Me.iAdminLock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.IM_Menu_Main.SuspendLayout()
        Me.IM_Tab_UsersDevices.SuspendLayout()
        Me.UD_TabControl.SuspendLayout()
        Me.UD_Tab_Summary.SuspendLayout()
        Me.UD_Tab_UserProp.SuspendLayout()
        Me.UD_Tab_AssignPermissions.SuspendLayout()
        Me.UD_Tab_DevProp.SuspendLayout()
        Me.UD_Tab_DevMMP.SuspendLayout()
        Me.IM_Tab_iAdminMobile.SuspendLayout()
        CType(Me.IM_WebBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IM_Tab_ServerConfig.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.IM_Tab_MMP.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 511)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(560, 22)
        Me.StatusBar1.TabIndex = 4
        Me.StatusBar1.Text = "iAdmin Mobile: Online"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel2.Controls.Add(Me.iAdminLock)
        Me.Panel2.Controls.Add(Me.Help_Button)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 471)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 40)
        Me.Panel2.TabIndex = 5
        '
        'iAdminLock
        '
        Me.iAdminLock.ContainingControl = Me
        Me.iAdminLock.Enabled = True
        Me.iAdminLock.Location = New System.Drawing.Point(0, 0)
        Me.iAdminLock.Name = "iAdminLock"
        Me.iAdminLock.OcxState = CType(resources.GetObject("iAdminLock.OcxState"), System.Windows.Forms.AxHost.State)
        Me.iAdminLock.Size = New System.Drawing.Size(32, 31)
        Me.iAdminLock.TabIndex = 1
        '
        'Help_Button
        '
        Me.Help_Button.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Help_Button.BackColor = System.Drawing.Color.SteelBlue
        Me.Help_Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Help_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Help_Button.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Help_Button.ForeColor = System.Drawing.Color.White
        Me.Help_Button.Location = New System.Drawing.Point(480, 8)
        Me.Help_Button.Name = "Help_Button"
        Me.Help_Button.Size = New System.Drawing.Size(72, 24)
        Me.Help_Button.TabIndex = 0
        Me.Help_Button.Text = "Help"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 48)
        Me.Panel1.TabIndex = 7
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(48, 44)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(248, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(358, 41)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'IM_Menu_Main
        '
        Me.IM_Menu_Main.BackColor = System.Drawing.Color.SteelBlue
        Me.IM_Menu_Main.ButtonActiveColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.IM_Menu_Main.ButtonInactiveColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.IM_Menu_Main.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IM_Menu_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IM_Menu_Main.ForeColor = System.Drawing.Color.White
        Me.IM_Menu_Main.HideTabsMode = Crownwood.Magic.Controls.TabControl.HideTabsModes.HideUsingLogic
        Me.IM_Menu_Main.HotTrack = True
        Me.IM_Menu_Main.IDEPixelArea = True
        Me.IM_Menu_Main.Location = New System.Drawing.Point(0, 48)
        Me.IM_Menu_Main.Name = "IM_Menu_Main"
        Me.IM_Menu_Main.PositionTop = True
        Me.IM_Menu_Main.SelectedIndex = 1
        Me.IM_Menu_Main.SelectedTab = Me.IM_Tab_UsersDevices
        Me.IM_Menu_Main.Size = New System.Drawing.Size(560, 423)
        Me.IM_Menu_Main.TabIndex = 8
        Me.IM_Menu_Main.TabPages.AddRange(New Crownwood.Magic.Controls.TabPage() {Me.IM_Tab_iAdminMobile, Me.IM_Tab_UsersDevices, Me.IM_Tab_ServerConfig, Me.IM_Tab_MMP})
        Me.IM_Menu_Main.TextColor = System.Drawing.Color.White
        '
        'IM_Tab_UsersDevices
        '
        Me.IM_Tab_UsersDevices.Controls.Add(Me.UD_TabControl)
        Me.IM_Tab_UsersDevices.Controls.Add(Me.UD_Tree)
        Me.IM_Tab_UsersDevices.Controls.Add(Me.Label5)
        Me.IM_Tab_UsersDevices.Icon = CType(resources.GetObject("IM_Tab_UsersDevices.Icon"), System.Drawing.Icon)
        Me.IM_Tab_UsersDevices.Location = New System.Drawing.Point(0, 25)
        Me.IM_Tab_UsersDevices.Name = "IM_Tab_UsersDevices"
        Me.IM_Tab_UsersDevices.Size = New System.Drawing.Size(560, 398)
        Me.IM_Tab_UsersDevices.TabIndex = 5
        Me.IM_Tab_UsersDevices.Title = "Users and Devices"
        '
        'UD_TabControl
        '
        Me.UD_TabControl.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_TabControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_TabControl.ButtonActiveColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UD_TabControl.ButtonInactiveColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UD_TabControl.ForeColor = System.Drawing.Color.White
        Me.UD_TabControl.HotTrack = True
        Me.UD_TabControl.IDEPixelArea = False
        Me.UD_TabControl.Location = New System.Drawing.Point(199, 40)
        Me.UD_TabControl.Name = "UD_TabControl"
        Me.UD_TabControl.PositionTop = True
        Me.UD_TabControl.SelectedIndex = 4
        Me.UD_TabControl.SelectedTab = Me.UD_Tab_DevMMP
        Me.UD_TabControl.Size = New System.Drawing.Size(337, 328)
        Me.UD_TabControl.TabIndex = 5
        Me.UD_TabControl.TabPages.AddRange(New Crownwood.Magic.Controls.TabPage() {Me.UD_Tab_Summary, Me.UD_Tab_UserProp, Me.UD_Tab_AssignPermissions, Me.UD_Tab_DevProp, Me.UD_Tab_DevMMP})
        Me.UD_TabControl.TextColor = System.Drawing.Color.White
        '
        'UD_Tab_Summary
        '
        Me.UD_Tab_Summary.Controls.Add(Me.UD_Licensing)
        Me.UD_Tab_Summary.Controls.Add(Me.UD_CreateNewUser)
        Me.UD_Tab_Summary.Controls.Add(Me.UD_AddNewDevice)
        Me.UD_Tab_Summary.Controls.Add(Me.UD_NumberOfDevices)
        Me.UD_Tab_Summary.Controls.Add(Me.UD_NumberOfUsers)
        Me.UD_Tab_Summary.Controls.Add(Me.Label14)
        Me.UD_Tab_Summary.Location = New System.Drawing.Point(0, 25)
        Me.UD_Tab_Summary.Name = "UD_Tab_Summary"
        Me.UD_Tab_Summary.Selected = False
        Me.UD_Tab_Summary.Size = New System.Drawing.Size(337, 303)
        Me.UD_Tab_Summary.TabIndex = 5
        Me.UD_Tab_Summary.Title = "Summary"
        '
        'UD_Licensing
        '
        Me.UD_Licensing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_Licensing.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_Licensing.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_Licensing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_Licensing.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_Licensing.ForeColor = System.Drawing.Color.White
        Me.UD_Licensing.Location = New System.Drawing.Point(24, 208)
        Me.UD_Licensing.Name = "UD_Licensing"
        Me.UD_Licensing.Size = New System.Drawing.Size(143, 24)
        Me.UD_Licensing.TabIndex = 26
        Me.UD_Licensing.Text = "View Licensing"
        '
        'UD_CreateNewUser
        '
        Me.UD_CreateNewUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_CreateNewUser.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_CreateNewUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_CreateNewUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_CreateNewUser.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_CreateNewUser.ForeColor = System.Drawing.Color.White
        Me.UD_CreateNewUser.Location = New System.Drawing.Point(24, 168)
        Me.UD_CreateNewUser.Name = "UD_CreateNewUser"
        Me.UD_CreateNewUser.Size = New System.Drawing.Size(143, 24)
        Me.UD_CreateNewUser.TabIndex = 24
        Me.UD_CreateNewUser.Text = "Create New User"
        '
        'UD_AddNewDevice
        '
        Me.UD_AddNewDevice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_AddNewDevice.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_AddNewDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_AddNewDevice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_AddNewDevice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_AddNewDevice.ForeColor = System.Drawing.Color.White
        Me.UD_AddNewDevice.Location = New System.Drawing.Point(24, 128)
        Me.UD_AddNewDevice.Name = "UD_AddNewDevice"
        Me.UD_AddNewDevice.Size = New System.Drawing.Size(143, 24)
        Me.UD_AddNewDevice.TabIndex = 23
        Me.UD_AddNewDevice.Text = "Add New Device"
        '
        'UD_NumberOfDevices
        '
        Me.UD_NumberOfDevices.BackColor = System.Drawing.Color.Transparent
        Me.UD_NumberOfDevices.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_NumberOfDevices.Location = New System.Drawing.Point(24, 80)
        Me.UD_NumberOfDevices.Name = "UD_NumberOfDevices"
        Me.UD_NumberOfDevices.Size = New System.Drawing.Size(288, 24)
        Me.UD_NumberOfDevices.TabIndex = 22
        Me.UD_NumberOfDevices.Text = "Number of Managed Devices:"
        '
        'UD_NumberOfUsers
        '
        Me.UD_NumberOfUsers.BackColor = System.Drawing.Color.Transparent
        Me.UD_NumberOfUsers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_NumberOfUsers.Location = New System.Drawing.Point(24, 50)
        Me.UD_NumberOfUsers.Name = "UD_NumberOfUsers"
        Me.UD_NumberOfUsers.Size = New System.Drawing.Size(288, 19)
        Me.UD_NumberOfUsers.TabIndex = 14
        Me.UD_NumberOfUsers.Text = "Number of Users:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(8, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(248, 24)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Users and Devices Summary"
        '
        'UD_Tab_UserProp
        '
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_UserPicker)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_UserSave)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_UserDelete)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_UserID)
        Me.UD_Tab_UserProp.Controls.Add(Me.Label10)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_Email)
        Me.UD_Tab_UserProp.Controls.Add(Me.Label9)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_LastName)
        Me.UD_Tab_UserProp.Controls.Add(Me.UD_FirstName)
        Me.UD_Tab_UserProp.Controls.Add(Me.Label8)
        Me.UD_Tab_UserProp.Controls.Add(Me.Label7)
        Me.UD_Tab_UserProp.Controls.Add(Me.Label6)
        Me.UD_Tab_UserProp.Location = New System.Drawing.Point(0, 25)
        Me.UD_Tab_UserProp.Name = "UD_Tab_UserProp"
        Me.UD_Tab_UserProp.Selected = False
        Me.UD_Tab_UserProp.Size = New System.Drawing.Size(337, 303)
        Me.UD_Tab_UserProp.TabIndex = 3
        Me.UD_Tab_UserProp.Title = "User Properties"
        '
        'UD_UserPicker
        '
        Me.UD_UserPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_UserPicker.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_UserPicker.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_UserPicker.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_UserPicker.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_UserPicker.ForeColor = System.Drawing.Color.White
        Me.UD_UserPicker.Location = New System.Drawing.Point(278, 150)
        Me.UD_UserPicker.Name = "UD_UserPicker"
        Me.UD_UserPicker.Size = New System.Drawing.Size(34, 20)
        Me.UD_UserPicker.TabIndex = 18
        Me.UD_UserPicker.Text = "..."
        '
        'UD_UserSave
        '
        Me.UD_UserSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_UserSave.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_UserSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_UserSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_UserSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_UserSave.ForeColor = System.Drawing.Color.White
        Me.UD_UserSave.Location = New System.Drawing.Point(161, 264)
        Me.UD_UserSave.Name = "UD_UserSave"
        Me.UD_UserSave.Size = New System.Drawing.Size(72, 24)
        Me.UD_UserSave.TabIndex = 16
        Me.UD_UserSave.Text = "Save"
        '
        'UD_UserDelete
        '
        Me.UD_UserDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_UserDelete.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_UserDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_UserDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_UserDelete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_UserDelete.ForeColor = System.Drawing.Color.White
        Me.UD_UserDelete.Location = New System.Drawing.Point(241, 264)
        Me.UD_UserDelete.Name = "UD_UserDelete"
        Me.UD_UserDelete.Size = New System.Drawing.Size(72, 24)
        Me.UD_UserDelete.TabIndex = 15
        Me.UD_UserDelete.Text = "Delete"
        '
        'UD_UserID
        '
        Me.UD_UserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_UserID.Enabled = False
        Me.UD_UserID.Location = New System.Drawing.Point(102, 150)
        Me.UD_UserID.Name = "UD_UserID"
        Me.UD_UserID.Size = New System.Drawing.Size(170, 21)
        Me.UD_UserID.TabIndex = 13
        Me.UD_UserID.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(28, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "User ID:"
        '
        'UD_Email
        '
        Me.UD_Email.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_Email.Location = New System.Drawing.Point(102, 102)
        Me.UD_Email.Name = "UD_Email"
        Me.UD_Email.Size = New System.Drawing.Size(210, 21)
        Me.UD_Email.TabIndex = 10
        Me.UD_Email.Text = ""
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "E-Mail:"
        '
        'UD_LastName
        '
        Me.UD_LastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_LastName.Location = New System.Drawing.Point(102, 72)
        Me.UD_LastName.Name = "UD_LastName"
        Me.UD_LastName.Size = New System.Drawing.Size(210, 21)
        Me.UD_LastName.TabIndex = 8
        Me.UD_LastName.Text = ""
        '
        'UD_FirstName
        '
        Me.UD_FirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_FirstName.Location = New System.Drawing.Point(102, 42)
        Me.UD_FirstName.Name = "UD_FirstName"
        Me.UD_FirstName.Size = New System.Drawing.Size(210, 21)
        Me.UD_FirstName.TabIndex = 7
        Me.UD_FirstName.Text = ""
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(27, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 16)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Last Name:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(27, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "First Name:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(320, 24)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "User Properties"
        '
        'UD_Tab_AssignPermissions
        '
        Me.UD_Tab_AssignPermissions.Controls.Add(Me.Label12)
        Me.UD_Tab_AssignPermissions.Controls.Add(Me.UD_PermissionsList)
        Me.UD_Tab_AssignPermissions.Location = New System.Drawing.Point(0, 25)
        Me.UD_Tab_AssignPermissions.Name = "UD_Tab_AssignPermissions"
        Me.UD_Tab_AssignPermissions.Selected = False
        Me.UD_Tab_AssignPermissions.Size = New System.Drawing.Size(337, 303)
        Me.UD_Tab_AssignPermissions.TabIndex = 4
        Me.UD_Tab_AssignPermissions.Title = "Assigned Permissions"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(35, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(256, 40)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Please check the servers which this user has access:"
        '
        'UD_PermissionsList
        '
        Me.UD_PermissionsList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_PermissionsList.Location = New System.Drawing.Point(45, 62)
        Me.UD_PermissionsList.Name = "UD_PermissionsList"
        Me.UD_PermissionsList.Size = New System.Drawing.Size(230, 146)
        Me.UD_PermissionsList.TabIndex = 0
        '
        'UD_Tab_DevProp
        '
        Me.UD_Tab_DevProp.Controls.Add(Me.UD_DeviceSave)
        Me.UD_Tab_DevProp.Controls.Add(Me.UD_DeviceDelete)
        Me.UD_Tab_DevProp.Controls.Add(Me.UD_IPAddress)
        Me.UD_Tab_DevProp.Controls.Add(Me.UD_DisplayName)
        Me.UD_Tab_DevProp.Controls.Add(Me.Label18)
        Me.UD_Tab_DevProp.Controls.Add(Me.Label19)
        Me.UD_Tab_DevProp.Controls.Add(Me.Label20)
        Me.UD_Tab_DevProp.Location = New System.Drawing.Point(0, 25)
        Me.UD_Tab_DevProp.Name = "UD_Tab_DevProp"
        Me.UD_Tab_DevProp.Selected = False
        Me.UD_Tab_DevProp.Size = New System.Drawing.Size(337, 303)
        Me.UD_Tab_DevProp.TabIndex = 6
        Me.UD_Tab_DevProp.Title = "Device Properties"
        '
        'UD_DeviceSave
        '
        Me.UD_DeviceSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_DeviceSave.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_DeviceSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_DeviceSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_DeviceSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_DeviceSave.ForeColor = System.Drawing.Color.White
        Me.UD_DeviceSave.Location = New System.Drawing.Point(168, 264)
        Me.UD_DeviceSave.Name = "UD_DeviceSave"
        Me.UD_DeviceSave.Size = New System.Drawing.Size(72, 24)
        Me.UD_DeviceSave.TabIndex = 30
        Me.UD_DeviceSave.Text = "Save"
        '
        'UD_DeviceDelete
        '
        Me.UD_DeviceDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_DeviceDelete.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_DeviceDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_DeviceDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_DeviceDelete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_DeviceDelete.ForeColor = System.Drawing.Color.White
        Me.UD_DeviceDelete.Location = New System.Drawing.Point(248, 264)
        Me.UD_DeviceDelete.Name = "UD_DeviceDelete"
        Me.UD_DeviceDelete.Size = New System.Drawing.Size(72, 24)
        Me.UD_DeviceDelete.TabIndex = 29
        Me.UD_DeviceDelete.Text = "Delete"
        '
        'UD_IPAddress
        '
        Me.UD_IPAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_IPAddress.Location = New System.Drawing.Point(111, 72)
        Me.UD_IPAddress.Name = "UD_IPAddress"
        Me.UD_IPAddress.Size = New System.Drawing.Size(210, 21)
        Me.UD_IPAddress.TabIndex = 22
        Me.UD_IPAddress.Text = ""
        '
        'UD_DisplayName
        '
        Me.UD_DisplayName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_DisplayName.Location = New System.Drawing.Point(111, 42)
        Me.UD_DisplayName.Name = "UD_DisplayName"
        Me.UD_DisplayName.Size = New System.Drawing.Size(210, 21)
        Me.UD_DisplayName.TabIndex = 21
        Me.UD_DisplayName.Text = ""
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 75)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 16)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Device Name/IP:"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(25, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 16)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Display Name:"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(320, 24)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Managed Device Properties"
        '
        'UD_Tab_DevMMP
        '
        Me.UD_Tab_DevMMP.Controls.Add(Me.UD_Configure)
        Me.UD_Tab_DevMMP.Controls.Add(Me.Label4)
        Me.UD_Tab_DevMMP.Controls.Add(Me.UD_MMP)
        Me.UD_Tab_DevMMP.Location = New System.Drawing.Point(0, 25)
        Me.UD_Tab_DevMMP.Name = "UD_Tab_DevMMP"
        Me.UD_Tab_DevMMP.Size = New System.Drawing.Size(337, 303)
        Me.UD_Tab_DevMMP.TabIndex = 7
        Me.UD_Tab_DevMMP.Title = "Device MMP"
        '
        'UD_Configure
        '
        Me.UD_Configure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UD_Configure.BackColor = System.Drawing.Color.SteelBlue
        Me.UD_Configure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UD_Configure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UD_Configure.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UD_Configure.ForeColor = System.Drawing.Color.White
        Me.UD_Configure.Location = New System.Drawing.Point(158, 220)
        Me.UD_Configure.Name = "UD_Configure"
        Me.UD_Configure.Size = New System.Drawing.Size(117, 28)
        Me.UD_Configure.TabIndex = 31
        Me.UD_Configure.Text = "Configure MMP"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(35, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(256, 40)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Please check the appropriate MMP to assign to this device:"
        '
        'UD_MMP
        '
        Me.UD_MMP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_MMP.Location = New System.Drawing.Point(45, 62)
        Me.UD_MMP.Name = "UD_MMP"
        Me.UD_MMP.Size = New System.Drawing.Size(230, 146)
        Me.UD_MMP.TabIndex = 2
        '
        'UD_Tree
        '
        Me.UD_Tree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_Tree.ImageList = Me.Icons
        Me.UD_Tree.Location = New System.Drawing.Point(19, 40)
        Me.UD_Tree.Name = "UD_Tree"
        Me.UD_Tree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Users", 0, 0), New System.Windows.Forms.TreeNode("Managed Devices", 1, 1)})
        Me.UD_Tree.Size = New System.Drawing.Size(181, 328)
        Me.UD_Tree.TabIndex = 4
        '
        'Icons
        '
        Me.Icons.ImageSize = New System.Drawing.Size(16, 16)
        Me.Icons.ImageStream = CType(resources.GetObject("Icons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Icons.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 32)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Users and Devices"
        '
        'IM_Tab_iAdminMobile
        '
        Me.IM_Tab_iAdminMobile.Controls.Add(Me.IM_WebBrowser)
        Me.IM_Tab_iAdminMobile.Controls.Add(Me.Label23)
        Me.IM_Tab_iAdminMobile.Controls.Add(Me.PictureBox2)
        Me.IM_Tab_iAdminMobile.Icon = CType(resources.GetObject("IM_Tab_iAdminMobile.Icon"), System.Drawing.Icon)
        Me.IM_Tab_iAdminMobile.ImageIndex = 0
        Me.IM_Tab_iAdminMobile.Location = New System.Drawing.Point(0, 25)
        Me.IM_Tab_iAdminMobile.Name = "IM_Tab_iAdminMobile"
        Me.IM_Tab_iAdminMobile.Selected = False
        Me.IM_Tab_iAdminMobile.Size = New System.Drawing.Size(560, 398)
        Me.IM_Tab_iAdminMobile.TabIndex = 3
        Me.IM_Tab_iAdminMobile.Title = "iAdmin Mobile"
        '
        'IM_WebBrowser
        '
        Me.IM_WebBrowser.ContainingControl = Me
        Me.IM_WebBrowser.Enabled = True
        Me.IM_WebBrowser.Location = New System.Drawing.Point(23, 56)
        Me.IM_WebBrowser.OcxState = CType(resources.GetObject("IM_WebBrowser.OcxState"), System.Windows.Forms.AxHost.State)
        Me.IM_WebBrowser.Size = New System.Drawing.Size(513, 312)
        Me.IM_WebBrowser.TabIndex = 20
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(9, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(312, 32)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "Welcome to iAdmin Mobile!"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 193)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(560, 128)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 21
        Me.PictureBox2.TabStop = False
        '
        'IM_Tab_ServerConfig
        '
        Me.IM_Tab_ServerConfig.Controls.Add(Me.Label28)
        Me.IM_Tab_ServerConfig.Controls.Add(Me.GroupBox1)
        Me.IM_Tab_ServerConfig.Icon = CType(resources.GetObject("IM_Tab_ServerConfig.Icon"), System.Drawing.Icon)
        Me.IM_Tab_ServerConfig.Location = New System.Drawing.Point(0, 25)
        Me.IM_Tab_ServerConfig.Name = "IM_Tab_ServerConfig"
        Me.IM_Tab_ServerConfig.Selected = False
        Me.IM_Tab_ServerConfig.Size = New System.Drawing.Size(560, 398)
        Me.IM_Tab_ServerConfig.TabIndex = 6
        Me.IM_Tab_ServerConfig.Title = "Server Configuration"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(16, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(240, 32)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Server Configuration"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SC_ConfigureSSL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SC_IPAddress)
        Me.GroupBox1.Controls.Add(Me.SC_UseDefault)
        Me.GroupBox1.Controls.Add(Me.SC_UpdateConfig)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.iAdminLogView)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.SC_PortNumber)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 342)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'SC_ConfigureSSL
        '
        Me.SC_ConfigureSSL.BackColor = System.Drawing.Color.SteelBlue
        Me.SC_ConfigureSSL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SC_ConfigureSSL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SC_ConfigureSSL.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_ConfigureSSL.ForeColor = System.Drawing.Color.White
        Me.SC_ConfigureSSL.Location = New System.Drawing.Point(48, 109)
        Me.SC_ConfigureSSL.Name = "SC_ConfigureSSL"
        Me.SC_ConfigureSSL.Size = New System.Drawing.Size(112, 24)
        Me.SC_ConfigureSSL.TabIndex = 34
        Me.SC_ConfigureSSL.Text = "Configure SSL"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(16, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "SSL:"
        '
        'SC_IPAddress
        '
        Me.SC_IPAddress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_IPAddress.Location = New System.Drawing.Point(88, 32)
        Me.SC_IPAddress.Name = "SC_IPAddress"
        Me.SC_IPAddress.Size = New System.Drawing.Size(136, 16)
        Me.SC_IPAddress.TabIndex = 31
        Me.SC_IPAddress.Text = "255.255.255.255"
        '
        'SC_UseDefault
        '
        Me.SC_UseDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SC_UseDefault.Location = New System.Drawing.Point(150, 60)
        Me.SC_UseDefault.Name = "SC_UseDefault"
        Me.SC_UseDefault.Size = New System.Drawing.Size(82, 24)
        Me.SC_UseDefault.TabIndex = 30
        Me.SC_UseDefault.Text = "Use Default"
        '
        'SC_UpdateConfig
        '
        Me.SC_UpdateConfig.BackColor = System.Drawing.Color.SteelBlue
        Me.SC_UpdateConfig.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SC_UpdateConfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SC_UpdateConfig.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_UpdateConfig.ForeColor = System.Drawing.Color.White
        Me.SC_UpdateConfig.Location = New System.Drawing.Point(16, 304)
        Me.SC_UpdateConfig.Name = "SC_UpdateConfig"
        Me.SC_UpdateConfig.Size = New System.Drawing.Size(272, 24)
        Me.SC_UpdateConfig.TabIndex = 29
        Me.SC_UpdateConfig.Text = "Update Configuration"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(16, 158)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 16)
        Me.Label31.TabIndex = 28
        Me.Label31.Text = "iAdmin Mobile Log"
        '
        'iAdminLogView
        '
        Me.iAdminLogView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.iAdminLogView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.iAdminLogView.FullRowSelect = True
        Me.iAdminLogView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.iAdminLogView.Location = New System.Drawing.Point(16, 176)
        Me.iAdminLogView.Name = "iAdminLogView"
        Me.iAdminLogView.Size = New System.Drawing.Size(496, 112)
        Me.iAdminLogView.SmallImageList = Me.Icons
        Me.iAdminLogView.TabIndex = 27
        Me.iAdminLogView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 20
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Type"
        Me.ColumnHeader4.Width = 75
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Date"
        Me.ColumnHeader5.Width = 85
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Time"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Source"
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Message"
        Me.ColumnHeader10.Width = 155
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SC_RestartiAdmin)
        Me.GroupBox2.Controls.Add(Me.SC_LoggedOnAs)
        Me.GroupBox2.Controls.Add(Me.SC_Status)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Location = New System.Drawing.Point(248, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 128)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Service Configuration"
        '
        'SC_RestartiAdmin
        '
        Me.SC_RestartiAdmin.BackColor = System.Drawing.Color.SteelBlue
        Me.SC_RestartiAdmin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SC_RestartiAdmin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SC_RestartiAdmin.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_RestartiAdmin.ForeColor = System.Drawing.Color.White
        Me.SC_RestartiAdmin.Location = New System.Drawing.Point(12, 89)
        Me.SC_RestartiAdmin.Name = "SC_RestartiAdmin"
        Me.SC_RestartiAdmin.Size = New System.Drawing.Size(170, 24)
        Me.SC_RestartiAdmin.TabIndex = 30
        Me.SC_RestartiAdmin.Text = "Restart iAdmin Service"
        '
        'SC_LoggedOnAs
        '
        Me.SC_LoggedOnAs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_LoggedOnAs.Location = New System.Drawing.Point(103, 56)
        Me.SC_LoggedOnAs.Name = "SC_LoggedOnAs"
        Me.SC_LoggedOnAs.Size = New System.Drawing.Size(158, 19)
        Me.SC_LoggedOnAs.TabIndex = 14
        Me.SC_LoggedOnAs.Text = "ZENVINEX\info"
        '
        'SC_Status
        '
        Me.SC_Status.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SC_Status.ForeColor = System.Drawing.Color.LimeGreen
        Me.SC_Status.Location = New System.Drawing.Point(90, 25)
        Me.SC_Status.Name = "SC_Status"
        Me.SC_Status.Size = New System.Drawing.Size(152, 31)
        Me.SC_Status.TabIndex = 6
        Me.SC_Status.Text = "Online"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(8, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 32)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Status:"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(13, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 16)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "Logged On As:"
        '
        'SC_PortNumber
        '
        Me.SC_PortNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC_PortNumber.Location = New System.Drawing.Point(101, 61)
        Me.SC_PortNumber.Name = "SC_PortNumber"
        Me.SC_PortNumber.Size = New System.Drawing.Size(43, 21)
        Me.SC_PortNumber.TabIndex = 12
        Me.SC_PortNumber.Text = "80"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.SteelBlue
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(17, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 16)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Port Number:"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 16)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "IP Address:"
        '
        'IM_Tab_MMP
        '
        Me.IM_Tab_MMP.Controls.Add(Me.MMP_Link)
        Me.IM_Tab_MMP.Controls.Add(Me.MMP_ConfigureMMP)
        Me.IM_Tab_MMP.Controls.Add(Me.MMP_RemoveMMP)
        Me.IM_Tab_MMP.Controls.Add(Me.MMP_RegisterMMP)
        Me.IM_Tab_MMP.Controls.Add(Me.Label34)
        Me.IM_Tab_MMP.Controls.Add(Me.MMPList)
        Me.IM_Tab_MMP.Controls.Add(Me.Label33)
        Me.IM_Tab_MMP.Icon = CType(resources.GetObject("IM_Tab_MMP.Icon"), System.Drawing.Icon)
        Me.IM_Tab_MMP.Location = New System.Drawing.Point(0, 25)
        Me.IM_Tab_MMP.Name = "IM_Tab_MMP"
        Me.IM_Tab_MMP.Selected = False
        Me.IM_Tab_MMP.Size = New System.Drawing.Size(560, 398)
        Me.IM_Tab_MMP.TabIndex = 8
        Me.IM_Tab_MMP.Title = "Mobile Management Packs"
        '
        'MMP_Link
        '
        Me.MMP_Link.ActiveLinkColor = System.Drawing.Color.LightGray
        Me.MMP_Link.LinkColor = System.Drawing.Color.White
        Me.MMP_Link.Location = New System.Drawing.Point(393, 346)
        Me.MMP_Link.Name = "MMP_Link"
        Me.MMP_Link.Size = New System.Drawing.Size(136, 24)
        Me.MMP_Link.TabIndex = 29
        Me.MMP_Link.TabStop = True
        Me.MMP_Link.Text = "Web Link - View available Mobile Management Packs"
        Me.MMP_Link.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MMP_ConfigureMMP
        '
        Me.MMP_ConfigureMMP.BackColor = System.Drawing.Color.SteelBlue
        Me.MMP_ConfigureMMP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MMP_ConfigureMMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MMP_ConfigureMMP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MMP_ConfigureMMP.ForeColor = System.Drawing.Color.White
        Me.MMP_ConfigureMMP.Location = New System.Drawing.Point(264, 346)
        Me.MMP_ConfigureMMP.Name = "MMP_ConfigureMMP"
        Me.MMP_ConfigureMMP.Size = New System.Drawing.Size(120, 24)
        Me.MMP_ConfigureMMP.TabIndex = 28
        Me.MMP_ConfigureMMP.Text = "Configure MMP"
        '
        'MMP_RemoveMMP
        '
        Me.MMP_RemoveMMP.BackColor = System.Drawing.Color.SteelBlue
        Me.MMP_RemoveMMP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MMP_RemoveMMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MMP_RemoveMMP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MMP_RemoveMMP.ForeColor = System.Drawing.Color.White
        Me.MMP_RemoveMMP.Location = New System.Drawing.Point(144, 346)
        Me.MMP_RemoveMMP.Name = "MMP_RemoveMMP"
        Me.MMP_RemoveMMP.Size = New System.Drawing.Size(112, 24)
        Me.MMP_RemoveMMP.TabIndex = 27
        Me.MMP_RemoveMMP.Text = "Remove MMP"
        '
        'MMP_RegisterMMP
        '
        Me.MMP_RegisterMMP.BackColor = System.Drawing.Color.SteelBlue
        Me.MMP_RegisterMMP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MMP_RegisterMMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MMP_RegisterMMP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MMP_RegisterMMP.ForeColor = System.Drawing.Color.White
        Me.MMP_RegisterMMP.Location = New System.Drawing.Point(24, 346)
        Me.MMP_RegisterMMP.Name = "MMP_RegisterMMP"
        Me.MMP_RegisterMMP.Size = New System.Drawing.Size(112, 24)
        Me.MMP_RegisterMMP.TabIndex = 26
        Me.MMP_RegisterMMP.Text = "Register MMP"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(24, 48)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(232, 16)
        Me.Label34.TabIndex = 25
        Me.Label34.Text = "Registered Mobile Management Packs"
        '
        'MMPList
        '
        Me.MMPList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MMPList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.c1, Me.c2})
        Me.MMPList.FullRowSelect = True
        Me.MMPList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.MMPList.Location = New System.Drawing.Point(24, 66)
        Me.MMPList.Name = "MMPList"
        Me.MMPList.Size = New System.Drawing.Size(504, 270)
        Me.MMPList.TabIndex = 10
        Me.MMPList.View = System.Windows.Forms.View.Details
        '
        'c1
        '
        Me.c1.Text = "Mobile Management Pack"
        Me.c1.Width = 400
        '
        'c2
        '
        Me.c2.Text = "Version"
        Me.c2.Width = 103
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(16, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(376, 32)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Mobile Management Packs (MMP)"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MENU_GettingStarted, Me.MenuItem14, Me.MENU_iAdminMobile, Me.MENU_UsersDevices, Me.MENU_ServerConfig, Me.MENU_MMP, Me.MenuItem11, Me.MENU_Exit})
        Me.MenuItem1.Text = "i&Admin Mobile"
        '
        'MENU_GettingStarted
        '
        Me.MENU_GettingStarted.Index = 0
        Me.MENU_GettingStarted.Text = "Getting Started Wizard..."
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "-"
        '
        'MENU_iAdminMobile
        '
        Me.MENU_iAdminMobile.Index = 2
        Me.MENU_iAdminMobile.Text = "iAdmin Mobile"
        '
        'MENU_UsersDevices
        '
        Me.MENU_UsersDevices.Index = 3
        Me.MENU_UsersDevices.Text = "Users and Devices"
        '
        'MENU_ServerConfig
        '
        Me.MENU_ServerConfig.Index = 4
        Me.MENU_ServerConfig.Text = "Server Configuration"
        '
        'MENU_MMP
        '
        Me.MENU_MMP.Index = 5
        Me.MENU_MMP.Text = "Mobile Management Packs"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 6
        Me.MenuItem11.Text = "-"
        '
        'MENU_Exit
        '
        Me.MENU_Exit.Index = 7
        Me.MENU_Exit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu_Contents, Me.MenuItem12, Me.Menu_Diagnostics, Me.MENU_SSLLog, Me.MenuItem16, Me.Menu_Licensing, Me.MENU_About})
        Me.MenuItem2.Text = "&Help"
        '
        'Menu_Contents
        '
        Me.Menu_Contents.Index = 0
        Me.Menu_Contents.Text = "&Contents..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "-"
        '
        'Menu_Diagnostics
        '
        Me.Menu_Diagnostics.Index = 2
        Me.Menu_Diagnostics.Text = "Diagnostics..."
        '
        'MENU_SSLLog
        '
        Me.MENU_SSLLog.Index = 3
        Me.MENU_SSLLog.Text = "SSL Log..."
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 4
        Me.MenuItem16.Text = "-"
        '
        'Menu_Licensing
        '
        Me.Menu_Licensing.Index = 5
        Me.Menu_Licensing.Text = "Licensing..."
        '
        'MENU_About
        '
        Me.MENU_About.Index = 6
        Me.MENU_About.Text = "&About iAdmin Mobile 2003"
        '
        'SC
        '
        Me.SC.ServiceName = "iAdminMobile"
        '
        'IM_GUI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(560, 533)
        Me.Controls.Add(Me.IM_Menu_Main)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(568, 560)
        Me.Name = "IM_GUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " iAdmin Mobile 2004"
        Me.Panel2.ResumeLayout(False)
        CType(Me.iAdminLock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.IM_Menu_Main.ResumeLayout(False)
        Me.IM_Tab_UsersDevices.ResumeLayout(False)
        Me.UD_TabControl.ResumeLayout(False)
        Me.UD_Tab_Summary.ResumeLayout(False)
        Me.UD_Tab_UserProp.ResumeLayout(False)
        Me.UD_Tab_AssignPermissions.ResumeLayout(False)
        Me.UD_Tab_DevProp.ResumeLayout(False)
        Me.UD_Tab_DevMMP.ResumeLayout(False)
        Me.IM_Tab_iAdminMobile.ResumeLayout(False)
        CType(Me.IM_WebBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IM_Tab_ServerConfig.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.IM_Tab_MMP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
End Namespace
