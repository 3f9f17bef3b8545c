' Lists the management packs found under the application's MMP folder and registers a chosen one
' in ServerConfig.xml. The Load handler fills MMPList with server-typed manifests and stores each
' manifest's path in its item's Tag. The Register button and a double-click both call RegisterMMP.
' RegisterMMP writes that path as a new Module element, saves the file, refreshes the caller and
' closes.
Imports System.IO

Namespace iAdminMobile
Public Class IM_MMP
    Dim theCaller As Object

    Public Sub New(ByVal caller As Object)
        InitializeComponent()
        theCaller = caller
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub IM_MMP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is the load event for the registration form

        Dim doc As New Xml.XmlDocument
        Dim node As Xml.XmlNode
        Dim nodes As Xml.XmlNodeList
        Dim lvItem As ListViewItem
        Dim MMP As String
        Dim MMPS As String()
        Dim ModuleList As String()
        Dim i As Integer

        doc.XmlResolver = Nothing
        ' Only the direct subfolders of MMP are scanned. Each one is searched for xml files, and
        ' files sitting directly in MMP are not read.
        MMPS = Directory.GetDirectories(Application.StartupPath & "\MMP", "*.*")

        For Each MMP In MMPS
            ' Forward slashes become backslashes, so the paths kept in Tag, and later in the
            ' config, use one separator.
            ModuleList = Array.ConvertAll(Directory.GetFileSystemEntries(MMP, "*.xml"), Function(f) f.Replace("/", "\"))
            For i = 0 To UBound(ModuleList)
                ' The one XmlDocument is reused, and each Load replaces what the previous file put
                ' in it.
                doc.Load(ModuleList(i))
                'Check Module
                node = doc.SelectSingleNode("//Type")
                ' Only manifests typed "server", in any case, are listed. An xml file without a
                ' Type element, such as a pack's own settings, is skipped.
                If LCase(node?.InnerText) = "server" Then
                    ' A server manifest lacking DisplayName, Name, Version or Assembly throws here
                    ' rather than being skipped.
                    node = doc.SelectSingleNode("//DisplayName")
                    lvItem = MMPList.Items.Add(node.InnerText)
                    lvItem.Tag = ModuleList(i)
                    node = doc.SelectSingleNode("//Name")
                    lvItem.SubItems.Add(node.InnerText)
                    node = doc.SelectSingleNode("//Version")
                    lvItem.SubItems.Add(node.InnerText)
                    node = doc.SelectSingleNode("//Assembly")
                    lvItem.SubItems.Add(node.InnerText)
                    lvItem = Nothing
                End If
            Next i
        Next MMP

        'Clean Up 
        doc = Nothing
        nodes = Nothing
        node = Nothing

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' This is the Cancel button
        Close()
    End Sub

    Private Sub Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Register.Click
        ' This is the Register button
        RegisterMMP()
    End Sub

    Private Sub MMPList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMPList.DoubleClick
        ' Register MMP
        RegisterMMP()
    End Sub

    Private Sub RegisterMMP()
        ' Registers MMP with iAdmin Mobile
        Dim Loc As Integer
        Dim MMPFile As String
        Dim Registered As Boolean
        Dim doc As New Xml.XmlDocument
        Dim nodes As Xml.XmlNodeList
        Dim node As Xml.XmlNode
        Dim NewNode As Xml.XmlNode

        'Get selected MMP
        Loc = 0

        ' Only the first selected item is used. With none selected MMPFile stays Nothing, which
        ' Visual Basic compares as equal to "", so the message below is shown.
        If MMPList.SelectedItems.Count > 0 Then
            MMPFile = MMPList.SelectedItems(0).Tag
        End If
        If MMPFile = "" Then
            MsgBox("You must select a MMP to register with iAdmin Mobile.", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        'Check to see if the MMP is already registered in the xml
        Registered = False
        doc.XmlResolver = Nothing
        doc.Load(Application.StartupPath & "\ServerConfig.xml")
        nodes = doc.SelectNodes("//Module")
        For Each node In nodes
            ' Paths are compared without case, so a path differing only in letter case counts as
            ' already registered.
            If LCase(node.InnerText) = LCase(MMPFile) Then
                Registered = True
            End If
        Next

        If Registered = True Then
            MsgBox("The Mobile Management Pack you chose to register is already registered with iAdmin Mobile.", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        'Create the module node
        NewNode = doc.CreateElement("Module")
        NewNode.AppendChild(doc.CreateTextNode(MMPFile))
        ' The new element goes under the first RegisteredModules element; if the file has none,
        ' this call fails.
        node = doc.SelectSingleNode("//RegisteredModules")

        'Save the doc
        node.AppendChild(NewNode)
        ' The whole config file is rewritten. The caller is refreshed only after this save.
        doc.Save(Application.StartupPath & "\ServerConfig.xml")

        ' theCaller is an Object, so UD_Refresh binds at run time. With the parameterless
        ' constructor theCaller is Nothing and this call throws.
        theCaller.UD_Refresh()
        Close()

    End Sub
End Class
End Namespace
