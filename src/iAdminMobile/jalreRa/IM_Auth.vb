' Lets the user pick one of three account sources, NTAD, NDS or RSA, and then opens the matching
' user picker. The caller object given to the constructor is kept and passed on to whichever
' picker opens. The check boxes are kept mutually exclusive by their change handlers, and Load
' starts with NTAD selected. The NDS path first probes the calwin32 library before it shows its
' picker.
Namespace jalreRa
Public Class IM_Auth
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This form never uses it; it is only forwarded to the picker constructors.
    ''' </summary>
    Private theCaller As Object
    Public Sub New(ByVal caller As Object)
        MyBase.New()
        InitializeComponent()
        theCaller = caller
    End Sub
    Private Sub IM_Auth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NTAD.Checked = True
        NDS.Checked = False
        RSA.Checked = False
    End Sub
    Private Sub NTAD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NTAD.CheckedChanged
        ' Unchecking the other two fires their handlers, but those do nothing when unchecked, so
        ' the cascade stops there.
        If NTAD.Checked Then NDS.Checked = False : RSA.Checked = False
    End Sub
    Private Sub NDS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDS.CheckedChanged
        If NDS.Checked Then NTAD.Checked = False : RSA.Checked = False
    End Sub
    Private Sub RSA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSA.CheckedChanged
        If RSA.Checked Then NTAD.Checked = False : NDS.Checked = False
    End Sub
    ''' <summary>
    ''' With RSA checked, neither branch runs and OK just closes the form.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If NTAD.Checked Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim userPicker As New IM_NTUserPicker(theCaller)
            userPicker.ShowDialog(Me)
            Cursor = System.Windows.Forms.Cursors.Default
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
            userPicker.Dispose()
        ElseIf NDS.Checked Then
            ' See if they have it installed 
            On Error Resume Next
            Dim retCode As Integer = NWCallsInit(0, 0)
            ' Any error from the call, such as calwin32 failing to load, or a nonzero return code
            ' is reported as the client not being installed.
            If Err.Number Or retCode Then
                MsgBox("Novell Client Not Installed.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                ' Leaving here skips Close below, so this dialog stays open for another choice.
                Exit Sub
            Else
                If Err.Number = 0 Then
                    Dim userPicker As New IM_NovellUserPicker(theCaller)
                    userPicker.ShowDialog(Me)
                    userPicker.Dispose()
                End If
            End If

        End If
        Close()
    End Sub

#Region "Novell"
    ''' <summary>
    ''' Called with both arguments zero; above, a nonzero result counts as no client.
    ''' </summary>
    Private Declare Function NWCallsInit Lib "calwin32" (ByVal reserved1 As Byte, ByVal reserved2 As Byte) As Integer
#End Region
End Class
End Namespace
