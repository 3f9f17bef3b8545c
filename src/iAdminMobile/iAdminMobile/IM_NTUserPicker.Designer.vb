Namespace iAdminMobile
Partial Public Class IM_NTUserPicker
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer, it can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DomList As UtilityLibrary.WinControls.TextComboBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DomUserList As System.Windows.Forms.ListView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IM_NTUserPicker))
        Me.DomList = New UtilityLibrary.WinControls.TextComboBox
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.DomUserList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'DomList
        '
        Me.DomList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DomList.Location = New System.Drawing.Point(32, 8)
        Me.DomList.MaxDropDownItems = 100
        Me.DomList.Name = "DomList"
        Me.DomList.Size = New System.Drawing.Size(215, 21)
        Me.DomList.Sorted = True
        Me.DomList.TabIndex = 28
        Me.DomList.ToolBarUse = False
        '
        'Cancel
        '
        Me.Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(193, 211)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(54, 24)
        Me.Cancel.TabIndex = 27
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK.BackColor = System.Drawing.SystemColors.Control
        Me.OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK.Location = New System.Drawing.Point(128, 211)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(58, 24)
        Me.OK.TabIndex = 26
        Me.OK.Text = "OK"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(19, 20)
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'DomUserList
        '
        Me.DomUserList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DomUserList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.DomUserList.FullRowSelect = True
        Me.DomUserList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.DomUserList.Location = New System.Drawing.Point(5, 35)
        Me.DomUserList.Name = "DomUserList"
        Me.DomUserList.Size = New System.Drawing.Size(242, 169)
        Me.DomUserList.SmallImageList = Me.ImageList1
        Me.DomUserList.TabIndex = 30
        Me.DomUserList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 18
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Server Name"
        Me.ColumnHeader2.Width = 215
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'IM_NTUserPicker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(253, 242)
        Me.Controls.Add(Me.DomUserList)
        Me.Controls.Add(Me.DomList)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IM_NTUserPicker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Please select a user account..."
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
End Namespace
