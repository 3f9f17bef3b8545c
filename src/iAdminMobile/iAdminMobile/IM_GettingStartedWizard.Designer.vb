Namespace iAdminMobile
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IM_GettingStartedWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IM_GettingStartedWizard))
        Me.Header = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.numOne = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.One_Cancel = New System.Windows.Forms.Button
        Me.One_Next = New System.Windows.Forms.Button
        Me.numTwo = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Two_Cancel = New System.Windows.Forms.Button
        Me.Two_Next = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Two_MMP = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Two_Configure = New System.Windows.Forms.Button
        Me.Two_Register = New System.Windows.Forms.Button
        Me.numThree = New System.Windows.Forms.Panel
        Me.UD_IPAddress = New System.Windows.Forms.TextBox
        Me.UD_DisplayName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Three_Cancel = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Three_Next = New System.Windows.Forms.Button
        Me.numFour = New System.Windows.Forms.Panel
        Me.UD_MMP = New System.Windows.Forms.CheckedListBox
        Me.Four_Cancel = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Four_Next = New System.Windows.Forms.Button
        Me.numFive = New System.Windows.Forms.Panel
        Me.Five_UserPicker = New System.Windows.Forms.Button
        Me.UD_UserID = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.UD_Email = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.UD_LastName = New System.Windows.Forms.TextBox
        Me.UD_FirstName = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Five_Cancel = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Five_Next = New System.Windows.Forms.Button
        Me.numSix = New System.Windows.Forms.Panel
        Me.UD_PermissionsList = New System.Windows.Forms.CheckedListBox
        Me.Six_Cancel = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Six_Next = New System.Windows.Forms.Button
        Me.numSeven = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.Seven_Close = New System.Windows.Forms.Button
        Me.Header.SuspendLayout()
        Me.numOne.SuspendLayout()
        Me.numTwo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.numThree.SuspendLayout()
        Me.numFour.SuspendLayout()
        Me.numFive.SuspendLayout()
        Me.numSix.SuspendLayout()
        Me.numSeven.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.BackColor = System.Drawing.Color.White
        Me.Header.Controls.Add(Me.Label2)
        Me.Header.Controls.Add(Me.Label1)
        Me.Header.Controls.Add(Me.PictureBox3)
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(408, 72)
        Me.Header.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(338, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Getting Started Wizard"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "iAdmin Mobile"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(352, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'numOne
        '
        Me.numOne.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numOne.Controls.Add(Me.Label10)
        Me.numOne.Controls.Add(Me.Label9)
        Me.numOne.Controls.Add(Me.Label8)
        Me.numOne.Controls.Add(Me.Label6)
        Me.numOne.Controls.Add(Me.Label5)
        Me.numOne.Controls.Add(Me.Label4)
        Me.numOne.Controls.Add(Me.Label3)
        Me.numOne.Controls.Add(Me.One_Cancel)
        Me.numOne.Controls.Add(Me.One_Next)
        Me.numOne.Location = New System.Drawing.Point(0, 72)
        Me.numOne.Name = "numOne"
        Me.numOne.Size = New System.Drawing.Size(160, 240)
        Me.numOne.TabIndex = 1
        Me.numOne.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(288, 176)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Click 'Next' to begin."
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(32, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(212, 24)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "4. Finish Configuration."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(32, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(304, 24)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "1. Mobile Management Pack Registration"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(32, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(212, 24)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "2. Setup a device to manage."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(32, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(212, 24)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "3. Setup a new user account."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(384, 40)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "This wizard will help you complete your iAdmin Mobile configuration in the following steps."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Welcome to the iAdmin Mobile Getting Started Wizard."
        '
        'One_Cancel
        '
        Me.One_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.One_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.One_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.One_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.One_Cancel.Name = "One_Cancel"
        Me.One_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.One_Cancel.TabIndex = 1
        Me.One_Cancel.Text = "Cancel"
        '
        'One_Next
        '
        Me.One_Next.BackColor = System.Drawing.SystemColors.Control
        Me.One_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.One_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.One_Next.Location = New System.Drawing.Point(328, 200)
        Me.One_Next.Name = "One_Next"
        Me.One_Next.Size = New System.Drawing.Size(72, 32)
        Me.One_Next.TabIndex = 0
        Me.One_Next.Text = "Next"
        '
        'numTwo
        '
        Me.numTwo.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numTwo.Controls.Add(Me.Label17)
        Me.numTwo.Controls.Add(Me.Label18)
        Me.numTwo.Controls.Add(Me.Two_Cancel)
        Me.numTwo.Controls.Add(Me.Two_Next)
        Me.numTwo.Controls.Add(Me.GroupBox1)
        Me.numTwo.Location = New System.Drawing.Point(224, 264)
        Me.numTwo.Name = "numTwo"
        Me.numTwo.Size = New System.Drawing.Size(440, 264)
        Me.numTwo.TabIndex = 2
        Me.numTwo.Visible = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(11, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(405, 44)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Mobile Management Packs are the powerful management components that make iAdmin Mobile a reality."
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(10, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(384, 24)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Register Mobile Management Packs"
        '
        'Two_Cancel
        '
        Me.Two_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Two_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Two_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Two_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.Two_Cancel.Name = "Two_Cancel"
        Me.Two_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.Two_Cancel.TabIndex = 1
        Me.Two_Cancel.Text = "Cancel"
        '
        'Two_Next
        '
        Me.Two_Next.BackColor = System.Drawing.SystemColors.Control
        Me.Two_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Two_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Two_Next.Location = New System.Drawing.Point(328, 200)
        Me.Two_Next.Name = "Two_Next"
        Me.Two_Next.Size = New System.Drawing.Size(72, 32)
        Me.Two_Next.TabIndex = 0
        Me.Two_Next.Text = "Next"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Two_MMP)
        Me.GroupBox1.Controls.Add(Me.Two_Configure)
        Me.GroupBox1.Controls.Add(Me.Two_Register)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 104)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Register Mobile Management Packs"
        '
        'Two_MMP
        '
        Me.Two_MMP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Two_MMP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Two_MMP.FullRowSelect = True
        Me.Two_MMP.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.Two_MMP.Location = New System.Drawing.Point(8, 17)
        Me.Two_MMP.Name = "Two_MMP"
        Me.Two_MMP.Size = New System.Drawing.Size(288, 80)
        Me.Two_MMP.TabIndex = 3
        Me.Two_MMP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "MMP Name"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Status"
        Me.ColumnHeader2.Width = 87
        '
        'Two_Configure
        '
        Me.Two_Configure.BackColor = System.Drawing.SystemColors.Control
        Me.Two_Configure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Two_Configure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Two_Configure.Location = New System.Drawing.Point(304, 61)
        Me.Two_Configure.Name = "Two_Configure"
        Me.Two_Configure.Size = New System.Drawing.Size(72, 32)
        Me.Two_Configure.TabIndex = 2
        Me.Two_Configure.Text = "Configure"
        '
        'Two_Register
        '
        Me.Two_Register.BackColor = System.Drawing.SystemColors.Control
        Me.Two_Register.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Two_Register.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Two_Register.Location = New System.Drawing.Point(304, 21)
        Me.Two_Register.Name = "Two_Register"
        Me.Two_Register.Size = New System.Drawing.Size(72, 32)
        Me.Two_Register.TabIndex = 1
        Me.Two_Register.Text = "Register"
        '
        'numThree
        '
        Me.numThree.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numThree.Controls.Add(Me.UD_IPAddress)
        Me.numThree.Controls.Add(Me.UD_DisplayName)
        Me.numThree.Controls.Add(Me.Label7)
        Me.numThree.Controls.Add(Me.Label19)
        Me.numThree.Controls.Add(Me.Three_Cancel)
        Me.numThree.Controls.Add(Me.Label11)
        Me.numThree.Controls.Add(Me.Label12)
        Me.numThree.Controls.Add(Me.Three_Next)
        Me.numThree.Location = New System.Drawing.Point(160, 72)
        Me.numThree.Name = "numThree"
        Me.numThree.Size = New System.Drawing.Size(96, 88)
        Me.numThree.TabIndex = 3
        Me.numThree.Visible = False
        '
        'UD_IPAddress
        '
        Me.UD_IPAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_IPAddress.Location = New System.Drawing.Point(152, 150)
        Me.UD_IPAddress.Name = "UD_IPAddress"
        Me.UD_IPAddress.Size = New System.Drawing.Size(210, 20)
        Me.UD_IPAddress.TabIndex = 26
        Me.UD_IPAddress.Text = ""
        '
        'UD_DisplayName
        '
        Me.UD_DisplayName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_DisplayName.Location = New System.Drawing.Point(152, 118)
        Me.UD_DisplayName.Name = "UD_DisplayName"
        Me.UD_DisplayName.Size = New System.Drawing.Size(210, 20)
        Me.UD_DisplayName.TabIndex = 25
        Me.UD_DisplayName.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(48, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Device Name/IP:"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(64, 118)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 16)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Display Name:"
        '
        'Three_Cancel
        '
        Me.Three_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Three_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Three_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Three_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.Three_Cancel.Name = "Three_Cancel"
        Me.Three_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.Three_Cancel.TabIndex = 6
        Me.Three_Cancel.Text = "Cancel"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(11, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(405, 52)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Setting up a managed device allows you to wirelessly enable your device by making it available through the MMP's you associate with it."
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(384, 24)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Setup a Managed Device"
        '
        'Three_Next
        '
        Me.Three_Next.BackColor = System.Drawing.SystemColors.Control
        Me.Three_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Three_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Three_Next.Location = New System.Drawing.Point(328, 200)
        Me.Three_Next.Name = "Three_Next"
        Me.Three_Next.Size = New System.Drawing.Size(72, 32)
        Me.Three_Next.TabIndex = 0
        Me.Three_Next.Text = "Next"
        '
        'numFour
        '
        Me.numFour.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numFour.Controls.Add(Me.UD_MMP)
        Me.numFour.Controls.Add(Me.Four_Cancel)
        Me.numFour.Controls.Add(Me.Label15)
        Me.numFour.Controls.Add(Me.Label16)
        Me.numFour.Controls.Add(Me.Four_Next)
        Me.numFour.Location = New System.Drawing.Point(160, 160)
        Me.numFour.Name = "numFour"
        Me.numFour.Size = New System.Drawing.Size(96, 72)
        Me.numFour.TabIndex = 4
        Me.numFour.Visible = False
        '
        'UD_MMP
        '
        Me.UD_MMP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_MMP.Location = New System.Drawing.Point(32, 93)
        Me.UD_MMP.Name = "UD_MMP"
        Me.UD_MMP.Size = New System.Drawing.Size(352, 92)
        Me.UD_MMP.TabIndex = 7
        '
        'Four_Cancel
        '
        Me.Four_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Four_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Four_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Four_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.Four_Cancel.Name = "Four_Cancel"
        Me.Four_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.Four_Cancel.TabIndex = 6
        Me.Four_Cancel.Text = "Cancel"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(11, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(405, 36)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Please select the Mobile Management Packs you would like to associate with this device."
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(384, 24)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Setup a Managed Device"
        '
        'Four_Next
        '
        Me.Four_Next.BackColor = System.Drawing.SystemColors.Control
        Me.Four_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Four_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Four_Next.Location = New System.Drawing.Point(328, 200)
        Me.Four_Next.Name = "Four_Next"
        Me.Four_Next.Size = New System.Drawing.Size(72, 32)
        Me.Four_Next.TabIndex = 0
        Me.Four_Next.Text = "Next"
        '
        'numFive
        '
        Me.numFive.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numFive.Controls.Add(Me.Five_UserPicker)
        Me.numFive.Controls.Add(Me.UD_UserID)
        Me.numFive.Controls.Add(Me.Label13)
        Me.numFive.Controls.Add(Me.UD_Email)
        Me.numFive.Controls.Add(Me.Label20)
        Me.numFive.Controls.Add(Me.UD_LastName)
        Me.numFive.Controls.Add(Me.UD_FirstName)
        Me.numFive.Controls.Add(Me.Label21)
        Me.numFive.Controls.Add(Me.Label22)
        Me.numFive.Controls.Add(Me.Five_Cancel)
        Me.numFive.Controls.Add(Me.Label14)
        Me.numFive.Controls.Add(Me.Five_Next)
        Me.numFive.Location = New System.Drawing.Point(168, 240)
        Me.numFive.Name = "numFive"
        Me.numFive.Size = New System.Drawing.Size(80, 72)
        Me.numFive.TabIndex = 5
        Me.numFive.Visible = False
        '
        'Five_UserPicker
        '
        Me.Five_UserPicker.BackColor = System.Drawing.Color.Gray
        Me.Five_UserPicker.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Five_UserPicker.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Five_UserPicker.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Five_UserPicker.ForeColor = System.Drawing.Color.White
        Me.Five_UserPicker.Location = New System.Drawing.Point(317, 160)
        Me.Five_UserPicker.Name = "Five_UserPicker"
        Me.Five_UserPicker.Size = New System.Drawing.Size(27, 20)
        Me.Five_UserPicker.TabIndex = 27
        Me.Five_UserPicker.Text = "..."
        '
        'UD_UserID
        '
        Me.UD_UserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_UserID.Enabled = False
        Me.UD_UserID.Location = New System.Drawing.Point(141, 160)
        Me.UD_UserID.Name = "UD_UserID"
        Me.UD_UserID.Size = New System.Drawing.Size(170, 20)
        Me.UD_UserID.TabIndex = 26
        Me.UD_UserID.Text = ""
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(67, 160)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "User ID:"
        '
        'UD_Email
        '
        Me.UD_Email.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_Email.Location = New System.Drawing.Point(141, 117)
        Me.UD_Email.Name = "UD_Email"
        Me.UD_Email.Size = New System.Drawing.Size(210, 20)
        Me.UD_Email.TabIndex = 24
        Me.UD_Email.Text = ""
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(66, 119)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 16)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "E-Mail:"
        '
        'UD_LastName
        '
        Me.UD_LastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_LastName.Location = New System.Drawing.Point(141, 87)
        Me.UD_LastName.Name = "UD_LastName"
        Me.UD_LastName.Size = New System.Drawing.Size(210, 20)
        Me.UD_LastName.TabIndex = 22
        Me.UD_LastName.Text = ""
        '
        'UD_FirstName
        '
        Me.UD_FirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_FirstName.Location = New System.Drawing.Point(141, 57)
        Me.UD_FirstName.Name = "UD_FirstName"
        Me.UD_FirstName.Size = New System.Drawing.Size(210, 20)
        Me.UD_FirstName.TabIndex = 21
        Me.UD_FirstName.Text = ""
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(66, 90)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 16)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Last Name:"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(66, 59)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 16)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "First Name:"
        '
        'Five_Cancel
        '
        Me.Five_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Five_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Five_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Five_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.Five_Cancel.Name = "Five_Cancel"
        Me.Five_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.Five_Cancel.TabIndex = 6
        Me.Five_Cancel.Text = "Cancel"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(10, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(384, 24)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Setup a New User"
        '
        'Five_Next
        '
        Me.Five_Next.BackColor = System.Drawing.SystemColors.Control
        Me.Five_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Five_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Five_Next.Location = New System.Drawing.Point(328, 200)
        Me.Five_Next.Name = "Five_Next"
        Me.Five_Next.Size = New System.Drawing.Size(72, 32)
        Me.Five_Next.TabIndex = 0
        Me.Five_Next.Text = "Next"
        '
        'numSix
        '
        Me.numSix.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numSix.Controls.Add(Me.UD_PermissionsList)
        Me.numSix.Controls.Add(Me.Six_Cancel)
        Me.numSix.Controls.Add(Me.Label23)
        Me.numSix.Controls.Add(Me.Label24)
        Me.numSix.Controls.Add(Me.Six_Next)
        Me.numSix.Location = New System.Drawing.Point(272, 112)
        Me.numSix.Name = "numSix"
        Me.numSix.Size = New System.Drawing.Size(136, 112)
        Me.numSix.TabIndex = 6
        Me.numSix.Visible = False
        '
        'UD_PermissionsList
        '
        Me.UD_PermissionsList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UD_PermissionsList.Location = New System.Drawing.Point(32, 93)
        Me.UD_PermissionsList.Name = "UD_PermissionsList"
        Me.UD_PermissionsList.Size = New System.Drawing.Size(352, 92)
        Me.UD_PermissionsList.TabIndex = 7
        '
        'Six_Cancel
        '
        Me.Six_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Six_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Six_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Six_Cancel.Location = New System.Drawing.Point(248, 200)
        Me.Six_Cancel.Name = "Six_Cancel"
        Me.Six_Cancel.Size = New System.Drawing.Size(72, 32)
        Me.Six_Cancel.TabIndex = 6
        Me.Six_Cancel.Text = "Cancel"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(24, 44)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(328, 36)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Please select the servers you would like this user to access."
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(10, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(384, 24)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Setup New User Permissions"
        '
        'Six_Next
        '
        Me.Six_Next.BackColor = System.Drawing.SystemColors.Control
        Me.Six_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Six_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Six_Next.Location = New System.Drawing.Point(328, 200)
        Me.Six_Next.Name = "Six_Next"
        Me.Six_Next.Size = New System.Drawing.Size(72, 32)
        Me.Six_Next.TabIndex = 0
        Me.Six_Next.Text = "Next"
        '
        'numSeven
        '
        Me.numSeven.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.numSeven.Controls.Add(Me.Label26)
        Me.numSeven.Controls.Add(Me.Seven_Close)
        Me.numSeven.Location = New System.Drawing.Point(8, 368)
        Me.numSeven.Name = "numSeven"
        Me.numSeven.Size = New System.Drawing.Size(83, 75)
        Me.numSeven.TabIndex = 7
        Me.numSeven.Visible = False
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(96, 104)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(238, 24)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Configuration Wizard Completed."
        '
        'Seven_Close
        '
        Me.Seven_Close.BackColor = System.Drawing.SystemColors.Control
        Me.Seven_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Seven_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Seven_Close.Location = New System.Drawing.Point(328, 200)
        Me.Seven_Close.Name = "Seven_Close"
        Me.Seven_Close.Size = New System.Drawing.Size(72, 32)
        Me.Seven_Close.TabIndex = 0
        Me.Seven_Close.Text = "Close"
        '
        'IM_GettingStartedWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.ClientSize = New System.Drawing.Size(706, 586)
        Me.Controls.Add(Me.numSeven)
        Me.Controls.Add(Me.numFive)
        Me.Controls.Add(Me.numSix)
        Me.Controls.Add(Me.numFour)
        Me.Controls.Add(Me.numThree)
        Me.Controls.Add(Me.numTwo)
        Me.Controls.Add(Me.numOne)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IM_GettingStartedWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Getting Started Wizard..."
        Me.Header.ResumeLayout(False)
        Me.numOne.ResumeLayout(False)
        Me.numTwo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.numThree.ResumeLayout(False)
        Me.numFour.ResumeLayout(False)
        Me.numFive.ResumeLayout(False)
        Me.numSix.ResumeLayout(False)
        Me.numSeven.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Header As System.Windows.Forms.Panel
    Friend WithEvents numOne As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents One_Next As System.Windows.Forms.Button
    Friend WithEvents One_Cancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numTwo As System.Windows.Forms.Panel
    Friend WithEvents Two_Cancel As System.Windows.Forms.Button
    Friend WithEvents Two_Next As System.Windows.Forms.Button
    Friend WithEvents Two_Register As System.Windows.Forms.Button
    Friend WithEvents Two_Configure As System.Windows.Forms.Button
    Friend WithEvents Two_MMP As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents numThree As System.Windows.Forms.Panel
    Friend WithEvents UD_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents UD_DisplayName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Three_Cancel As System.Windows.Forms.Button
    Friend WithEvents Three_Next As System.Windows.Forms.Button
    Friend WithEvents numFour As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UD_MMP As System.Windows.Forms.CheckedListBox
    Friend WithEvents Four_Cancel As System.Windows.Forms.Button
    Friend WithEvents Four_Next As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents UD_UserID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UD_Email As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents UD_LastName As System.Windows.Forms.TextBox
    Friend WithEvents UD_FirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Five_Cancel As System.Windows.Forms.Button
    Friend WithEvents Five_Next As System.Windows.Forms.Button
    Friend WithEvents Five_UserPicker As System.Windows.Forms.Button
    Friend WithEvents numFive As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents UD_PermissionsList As System.Windows.Forms.CheckedListBox
    Friend WithEvents numSix As System.Windows.Forms.Panel
    Friend WithEvents Six_Cancel As System.Windows.Forms.Button
    Friend WithEvents Six_Next As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Seven_Close As System.Windows.Forms.Button
    Friend WithEvents numSeven As System.Windows.Forms.Panel
End Class
End Namespace
