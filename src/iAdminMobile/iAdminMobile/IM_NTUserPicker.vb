Option Explicit On
Imports System
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.IO
Imports System.DirectoryServices
Imports System.Exception
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.DirectoryServices.ActiveDirectory
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Namespace iAdminMobile
Partial Public Class IM_NTUserPicker
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal caller As Object)
        MyBase.New()

        InitializeComponent()

        theCaller = caller 'added to intercept the return value
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Define vars to hold the caller and the directory objects
    Dim theCaller As Object
    ''' <summary>
    ''' Declared As Object so that directory members such as Filter, Name and Class bind at run
    ''' time; DomObj and UserObj are also reused as loop variables.
    ''' </summary>
    Dim NameSpaceObj As Object
    Dim DomObj As Object
    Dim UserObj As Object


    Private Sub IM_UserPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


        'add domains to domain list combobox
        DomList.Items.Clear()
        ' Enumerating the "WinNT:" namespace with the "domain" filter yields one object per domain
        ' visible to this machine.
        NameSpaceObj = GetObject("WinNT:")
        'set the namespace to (return only) domains...
        NameSpaceObj.Filter = "domain"
        For Each DomObj In NameSpaceObj
            DomList.Items.Add(DomObj.Name)
        Next

        'add local machine as well...
        DomList.Items.Add(System.Windows.Forms.SystemInformation.ComputerName)
        ' With the text blank, no domain is chosen, so the user list stays empty until a selection
        ' raises SelectedIndexChanged.
        DomList.Text = ""
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If DomUserList.SelectedItems.Count = 0 Then Return
        theCaller.Text = DomList.Text & "\" & DomUserList.SelectedItems(0).SubItems(1).Text
        theCaller.Tag = "NTAD"
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()

    End Sub

    Private Sub DomList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DomList.SelectedIndexChanged
        Dim myListItem As System.Windows.Forms.ListViewItem
        ' Skips the prompt entry, which is not a real container to bind to.
        If DomList.Text = "Please select a domain..." Then Return
        DomUserList.Items.Clear()
        DomObj = GetObject("WinNT://" & DomList.Text)
        'set the filter to (return only) users
        DomObj.Filter = "User"
        For Each UserObj In DomObj
            ' Checks the class again so that only entries reporting "User" get a row.
            If UserObj.Class = "User" Then

                myListItem = DomUserList.Items.Add("")
                myListItem.ImageIndex = 0
                myListItem.SubItems.Add(UserObj.Name)
                myListItem = Nothing
            End If
        Next
    End Sub

    Private Sub DomUserList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomUserList.DoubleClick
        theCaller.Text = DomList.Text & "\" & DomUserList.SelectedItems(0).SubItems(1).Text
        theCaller.Tag = "NTAD"
        Close()

    End Sub


End Class
End Namespace
