Namespace iAdminMobile
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IM_Licensing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Header As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents stat_reguser As System.Windows.Forms.Label
    Friend WithEvents stat_inuse As System.Windows.Forms.Label
    Friend WithEvents stat_available As System.Windows.Forms.Label
    Friend WithEvents stat_status As System.Windows.Forms.Label
    Friend WithEvents Lic_Frame As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Lic_Key As System.Windows.Forms.TextBox
    Friend WithEvents Lic_ID As System.Windows.Forms.TextBox
    Friend WithEvents Lic_ClickHere As System.Windows.Forms.LinkLabel
    Friend WithEvents Lic_RegName As System.Windows.Forms.TextBox
    Friend WithEvents Lic_Copy As System.Windows.Forms.Button
    Friend WithEvents Lic_Purchased As System.Windows.Forms.TextBox
    Friend WithEvents Lic_Close As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IM_Licensing))
        Me.Header = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Lic_Frame = New System.Windows.Forms.Panel
        Me.Lic_Purchased = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Lic_Copy = New System.Windows.Forms.Button
        Me.Lic_RegName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.stat_inuse = New System.Windows.Forms.Label
        Me.stat_available = New System.Windows.Forms.Label
        Me.stat_status = New System.Windows.Forms.Label
        Me.stat_reguser = New System.Windows.Forms.Label
        Me.Lic_Key = New System.Windows.Forms.TextBox
        Me.Lic_ID = New System.Windows.Forms.TextBox
        Me.Lic_ClickHere = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Lic_Close = New System.Windows.Forms.Button
        Me.Header.SuspendLayout()
        Me.Lic_Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.Label2.Size = New System.Drawing.Size(202, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Licensing Wizard"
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
        'Lic_Frame
        '
        Me.Lic_Frame.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.Lic_Frame.Controls.Add(Me.Lic_Purchased)
        Me.Lic_Frame.Controls.Add(Me.Label8)
        Me.Lic_Frame.Controls.Add(Me.Lic_Copy)
        Me.Lic_Frame.Controls.Add(Me.Lic_RegName)
        Me.Lic_Frame.Controls.Add(Me.Label7)
        Me.Lic_Frame.Controls.Add(Me.GroupBox1)
        Me.Lic_Frame.Controls.Add(Me.Lic_Key)
        Me.Lic_Frame.Controls.Add(Me.Lic_ID)
        Me.Lic_Frame.Controls.Add(Me.Lic_ClickHere)
        Me.Lic_Frame.Controls.Add(Me.Label6)
        Me.Lic_Frame.Controls.Add(Me.Label5)
        Me.Lic_Frame.Controls.Add(Me.Label4)
        Me.Lic_Frame.Controls.Add(Me.Label3)
        Me.Lic_Frame.Controls.Add(Me.Lic_Close)
        Me.Lic_Frame.Location = New System.Drawing.Point(0, 72)
        Me.Lic_Frame.Name = "Lic_Frame"
        Me.Lic_Frame.Size = New System.Drawing.Size(408, 384)
        Me.Lic_Frame.TabIndex = 1
        '
        'Lic_Purchased
        '
        Me.Lic_Purchased.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lic_Purchased.Location = New System.Drawing.Point(280, 94)
        Me.Lic_Purchased.Name = "Lic_Purchased"
        Me.Lic_Purchased.Size = New System.Drawing.Size(112, 20)
        Me.Lic_Purchased.TabIndex = 1
        Me.Lic_Purchased.Text = ""
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 95)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(360, 24)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Enter the number of licenses purchased:"
        '
        'Lic_Copy
        '
        Me.Lic_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.Lic_Copy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lic_Copy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Lic_Copy.Location = New System.Drawing.Point(344, 151)
        Me.Lic_Copy.Name = "Lic_Copy"
        Me.Lic_Copy.Size = New System.Drawing.Size(48, 22)
        Me.Lic_Copy.TabIndex = 3
        Me.Lic_Copy.Text = "Copy"
        '
        'Lic_RegName
        '
        Me.Lic_RegName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lic_RegName.Location = New System.Drawing.Point(16, 61)
        Me.Lic_RegName.Name = "Lic_RegName"
        Me.Lic_RegName.Size = New System.Drawing.Size(376, 20)
        Me.Lic_RegName.TabIndex = 0
        Me.Lic_RegName.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(272, 24)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Please enter your registration e-mail:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.stat_inuse)
        Me.GroupBox1.Controls.Add(Me.stat_available)
        Me.GroupBox1.Controls.Add(Me.stat_status)
        Me.GroupBox1.Controls.Add(Me.stat_reguser)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 251)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 67)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Status"
        '
        'stat_inuse
        '
        Me.stat_inuse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stat_inuse.Location = New System.Drawing.Point(128, 40)
        Me.stat_inuse.Name = "stat_inuse"
        Me.stat_inuse.Size = New System.Drawing.Size(96, 20)
        Me.stat_inuse.TabIndex = 8
        Me.stat_inuse.Text = "In Use:"
        '
        'stat_available
        '
        Me.stat_available.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stat_available.Location = New System.Drawing.Point(8, 40)
        Me.stat_available.Name = "stat_available"
        Me.stat_available.Size = New System.Drawing.Size(112, 20)
        Me.stat_available.TabIndex = 7
        Me.stat_available.Text = "Available:"
        '
        'stat_status
        '
        Me.stat_status.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stat_status.Location = New System.Drawing.Point(232, 40)
        Me.stat_status.Name = "stat_status"
        Me.stat_status.Size = New System.Drawing.Size(136, 20)
        Me.stat_status.TabIndex = 6
        Me.stat_status.Text = "License Status:"
        '
        'stat_reguser
        '
        Me.stat_reguser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stat_reguser.Location = New System.Drawing.Point(8, 16)
        Me.stat_reguser.Name = "stat_reguser"
        Me.stat_reguser.Size = New System.Drawing.Size(360, 24)
        Me.stat_reguser.TabIndex = 5
        Me.stat_reguser.Text = "Registered User:"
        '
        'Lic_Key
        '
        Me.Lic_Key.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lic_Key.Location = New System.Drawing.Point(16, 216)
        Me.Lic_Key.Name = "Lic_Key"
        Me.Lic_Key.Size = New System.Drawing.Size(376, 20)
        Me.Lic_Key.TabIndex = 4
        Me.Lic_Key.Text = ""
        '
        'Lic_ID
        '
        Me.Lic_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lic_ID.Location = New System.Drawing.Point(16, 152)
        Me.Lic_ID.Name = "Lic_ID"
        Me.Lic_ID.ReadOnly = True
        Me.Lic_ID.Size = New System.Drawing.Size(320, 20)
        Me.Lic_ID.TabIndex = 2
        Me.Lic_ID.Text = ""
        '
        'Lic_ClickHere
        '
        Me.Lic_ClickHere.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lic_ClickHere.Location = New System.Drawing.Point(103, 357)
        Me.Lic_ClickHere.Name = "Lic_ClickHere"
        Me.Lic_ClickHere.Size = New System.Drawing.Size(64, 16)
        Me.Lic_ClickHere.TabIndex = 8
        Me.Lic_ClickHere.TabStop = True
        Me.Lic_ClickHere.Text = "Click Here!"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 328)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 48)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "If you do not have a key, Request one via our support website:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(392, 24)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Please enter your license key in the space provided:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(392, 24)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "This is your auto-generated license ID:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Welcome to the iAdmin Mobile Licensing Wizard."
        '
        'Lic_Close
        '
        Me.Lic_Close.BackColor = System.Drawing.SystemColors.Control
        Me.Lic_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lic_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Lic_Close.Location = New System.Drawing.Point(320, 341)
        Me.Lic_Close.Name = "Lic_Close"
        Me.Lic_Close.Size = New System.Drawing.Size(72, 32)
        Me.Lic_Close.TabIndex = 6
        Me.Lic_Close.Text = "Close"
        '
        'IM_Licensing
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.ClientSize = New System.Drawing.Size(408, 458)
        Me.Controls.Add(Me.Lic_Frame)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IM_Licensing"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Licensing Wizard"
        Me.Header.ResumeLayout(False)
        Me.Lic_Frame.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
