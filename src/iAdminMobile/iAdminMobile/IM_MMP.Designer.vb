Namespace iAdminMobile
Partial Public Class IM_MMP
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents MMPList As System.Windows.Forms.ListView
    Friend WithEvents c3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Register As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MMPList = New System.Windows.Forms.ListView
        Me.c1 = New System.Windows.Forms.ColumnHeader
        Me.c4 = New System.Windows.Forms.ColumnHeader
        Me.c2 = New System.Windows.Forms.ColumnHeader
        Me.c3 = New System.Windows.Forms.ColumnHeader
        Me.Cancel = New System.Windows.Forms.Button
        Me.Register = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'MMPList
        '
        Me.MMPList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MMPList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.c1, Me.c4, Me.c2, Me.c3})
        Me.MMPList.FullRowSelect = True
        Me.MMPList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.MMPList.Location = New System.Drawing.Point(5, 8)
        Me.MMPList.Name = "MMPList"
        Me.MMPList.Size = New System.Drawing.Size(344, 152)
        Me.MMPList.TabIndex = 0
        Me.MMPList.View = System.Windows.Forms.View.Details
        '
        'c1
        '
        Me.c1.Text = "Display Name"
        Me.c1.Width = 185
        '
        'c4
        '
        Me.c4.Text = "Name"
        Me.c4.Width = 109
        '
        'c2
        '
        Me.c2.Text = "Version"
        Me.c2.Width = 50
        '
        'c3
        '
        Me.c3.Text = "Assembly"
        Me.c3.Width = 109
        '
        'Cancel
        '
        Me.Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(294, 169)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(54, 24)
        Me.Cancel.TabIndex = 29
        Me.Cancel.Text = "Cancel"
        '
        'Register
        '
        Me.Register.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Register.BackColor = System.Drawing.SystemColors.Control
        Me.Register.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Register.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Register.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Register.Location = New System.Drawing.Point(224, 169)
        Me.Register.Name = "Register"
        Me.Register.Size = New System.Drawing.Size(64, 24)
        Me.Register.TabIndex = 28
        Me.Register.Text = "Register"
        '
        'IM_MMP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(354, 202)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Register)
        Me.Controls.Add(Me.MMPList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IM_MMP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Please select a MMP from the list..."
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
