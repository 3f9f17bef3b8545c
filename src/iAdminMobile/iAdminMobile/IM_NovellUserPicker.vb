Namespace iAdminMobile
Public Class IM_NovellUserPicker
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal caller As Object)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        theCaller = caller
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private theCaller As Object
    ''' <summary>
    ''' Late-bound: the caller must expose Text and Tag, and the parameterless constructor leaves it
    ''' Nothing.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        theCaller.Text = User.Text
        theCaller.Tag = "NDS"
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Both boxes rebuild the name, so "admin" and "ou.tree" give "admin.ou.tree", and two empty
    ''' boxes give ".".
    ''' </summary>
    Private Sub NDSPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDSPath.TextChanged
        User.Text = NDSUser.Text & "." & NDSPath.Text
    End Sub

    Private Sub NDSUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDSUser.TextChanged
        User.Text = NDSUser.Text & "." & NDSPath.Text
    End Sub
End Class
End Namespace
