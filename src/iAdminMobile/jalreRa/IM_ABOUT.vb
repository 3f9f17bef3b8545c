Namespace jalreRa
Public Class IM_About
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ABOUT_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ABOUT_Close.Click
        ' Closing the form ends the About dialog.
        Close()
    End Sub
End Class
End Namespace
