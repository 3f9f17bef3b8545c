Namespace iAdminMobile
Partial Class IM_Diagnostics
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Diag_Run As System.Windows.Forms.Button
    Friend WithEvents Diag_Computer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Diag_Close As System.Windows.Forms.Button
    Friend WithEvents Diag_Box As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Diag_Box = New System.Windows.Forms.TextBox
        Me.Diag_Run = New System.Windows.Forms.Button
        Me.Diag_Computer = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Diag_Close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Diag_Box
        '
        Me.Diag_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Diag_Box.Location = New System.Drawing.Point(7, 7)
        Me.Diag_Box.MaxLength = 1000000
        Me.Diag_Box.Multiline = True
        Me.Diag_Box.Name = "Diag_Box"
        Me.Diag_Box.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Diag_Box.Size = New System.Drawing.Size(497, 359)
        Me.Diag_Box.TabIndex = 0
        Me.Diag_Box.Text = ""
        '
        'Diag_Run
        '
        Me.Diag_Run.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Diag_Run.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Diag_Run.Location = New System.Drawing.Point(320, 377)
        Me.Diag_Run.Name = "Diag_Run"
        Me.Diag_Run.Size = New System.Drawing.Size(97, 23)
        Me.Diag_Run.TabIndex = 1
        Me.Diag_Run.Text = "Run Diagnostics"
        '
        'Diag_Computer
        '
        Me.Diag_Computer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Diag_Computer.Location = New System.Drawing.Point(120, 379)
        Me.Diag_Computer.Name = "Diag_Computer"
        Me.Diag_Computer.Size = New System.Drawing.Size(184, 20)
        Me.Diag_Computer.TabIndex = 2
        Me.Diag_Computer.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 381)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Run Diagnostics on:"
        '
        'Diag_Close
        '
        Me.Diag_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Diag_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Diag_Close.Location = New System.Drawing.Point(424, 377)
        Me.Diag_Close.Name = "Diag_Close"
        Me.Diag_Close.Size = New System.Drawing.Size(80, 23)
        Me.Diag_Close.TabIndex = 4
        Me.Diag_Close.Text = "Close"
        '
        'IM_Diagnostics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.ClientSize = New System.Drawing.Size(512, 410)
        Me.Controls.Add(Me.Diag_Close)
        Me.Controls.Add(Me.Diag_Computer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Diag_Run)
        Me.Controls.Add(Me.Diag_Box)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IM_Diagnostics"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " iAdmin Mobile - System Diagnosics"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
