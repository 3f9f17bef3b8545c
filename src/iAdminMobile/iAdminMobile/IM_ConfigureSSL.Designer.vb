Namespace iAdminMobile
Partial Class IM_ConfigureSSL
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Header As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Lic_Frame As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents SSL_Close As System.Windows.Forms.Button
    Friend WithEvents SSL_Step1 As System.Windows.Forms.Button
    Friend WithEvents SSL_Step2 As System.Windows.Forms.Button
    Friend WithEvents SSL_Step3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SC As System.ServiceProcess.ServiceController

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IM_ConfigureSSL))
        Me.Header = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Lic_Frame = New System.Windows.Forms.Panel
        Me.SSL_Step3 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.SSL_Step2 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SSL_Step1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SSL_Close = New System.Windows.Forms.Button
        Me.SC = New System.ServiceProcess.ServiceController
        Me.Header.SuspendLayout()
        Me.Lic_Frame.SuspendLayout()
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
        Me.Label2.Text = "SSL Configuration"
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
        Me.Lic_Frame.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Lic_Frame.Controls.Add(Me.SSL_Step3)
        Me.Lic_Frame.Controls.Add(Me.Label8)
        Me.Lic_Frame.Controls.Add(Me.Label9)
        Me.Lic_Frame.Controls.Add(Me.SSL_Step2)
        Me.Lic_Frame.Controls.Add(Me.Label6)
        Me.Lic_Frame.Controls.Add(Me.Label7)
        Me.Lic_Frame.Controls.Add(Me.Label5)
        Me.Lic_Frame.Controls.Add(Me.SSL_Step1)
        Me.Lic_Frame.Controls.Add(Me.Label4)
        Me.Lic_Frame.Controls.Add(Me.Label3)
        Me.Lic_Frame.Controls.Add(Me.SSL_Close)
        Me.Lic_Frame.Location = New System.Drawing.Point(0, 72)
        Me.Lic_Frame.Name = "Lic_Frame"
        Me.Lic_Frame.Size = New System.Drawing.Size(408, 488)
        Me.Lic_Frame.TabIndex = 1
        '
        'SSL_Step3
        '
        Me.SSL_Step3.BackColor = System.Drawing.SystemColors.Control
        Me.SSL_Step3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SSL_Step3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SSL_Step3.Location = New System.Drawing.Point(24, 414)
        Me.SSL_Step3.Name = "SSL_Step3"
        Me.SSL_Step3.Size = New System.Drawing.Size(112, 32)
        Me.SSL_Step3.TabIndex = 15
        Me.SSL_Step3.Text = "Install and Test"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 374)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(368, 40)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "This set will install the iAdmin Mobile SSL Service, Start it, then let you test " & _
            "it!"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 342)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 28)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Step 3"
        '
        'SSL_Step2
        '
        Me.SSL_Step2.BackColor = System.Drawing.SystemColors.Control
        Me.SSL_Step2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SSL_Step2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SSL_Step2.Location = New System.Drawing.Point(24, 290)
        Me.SSL_Step2.Name = "SSL_Step2"
        Me.SSL_Step2.Size = New System.Drawing.Size(112, 32)
        Me.SSL_Step2.TabIndex = 12
        Me.SSL_Step2.Text = "Set SSL Key Pass"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(368, 72)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "You will now need to set the 'proxy_ssl_keypass' parameter for the SSL Service. C" & _
            "licking the button below will launch the configuration file. Change the value t" & _
            "o the password that you used in Step 1 for your server certificate. ex. proxy_" & _
            "ssl_keypass = iAdminMobile"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 28)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Step 2"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(368, 64)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Clicking the 'Setup SSL' button will begin the process to create a local CA and as" & _
            "sign a Server SSL certificate to your installation. This is the self-signed cer" & _
            "tificate method.  For help on using your own SSL certificates please see the iAd" & _
            "min Mobile help."
        '
        'SSL_Step1
        '
        Me.SSL_Step1.BackColor = System.Drawing.SystemColors.Control
        Me.SSL_Step1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SSL_Step1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SSL_Step1.Location = New System.Drawing.Point(24, 128)
        Me.SSL_Step1.Name = "SSL_Step1"
        Me.SSL_Step1.Size = New System.Drawing.Size(88, 32)
        Me.SSL_Step1.TabIndex = 8
        Me.SSL_Step1.Text = "Setup SSL"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 28)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Step 1"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Welcome to the iAdmin Mobile SSL Wizard."
        '
        'SSL_Close
        '
        Me.SSL_Close.BackColor = System.Drawing.SystemColors.Control
        Me.SSL_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SSL_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SSL_Close.Location = New System.Drawing.Point(320, 448)
        Me.SSL_Close.Name = "SSL_Close"
        Me.SSL_Close.Size = New System.Drawing.Size(72, 32)
        Me.SSL_Close.TabIndex = 6
        Me.SSL_Close.Text = "Close"
        '
        'SC
        '
        Me.SC.ServiceName = "iAdminMobileSSL"
        '
        'IM_ConfigureSSL
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 562)
        Me.Controls.Add(Me.Lic_Frame)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IM_ConfigureSSL"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " SSL Configuration"
        Me.Header.ResumeLayout(False)
        Me.Lic_Frame.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
