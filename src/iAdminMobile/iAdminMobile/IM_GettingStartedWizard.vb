' Runs a seven-panel setup wizard. It registers server-type Mobile Management Packs, adds a
' device, assigns registered packs to that device, adds a user and grants the user device
' permissions, writing each step to ServerConfig.xml in the application folder. Panels numOne to
' numSeven share one spot on the form, and each Next handler shows the following panel by sizing
' and placing it and hiding all the others, so the steps run in a fixed order. ServerConfig.xml is
' the only state the steps share: each handler loads it, edits it and saves it before moving on,
' and later steps find earlier entries by child position, device IP or user ID. Packs are XML
' files in subfolders of the MMP folder. A registered pack is stored as its file path in a Module
' element, while devices and users refer to packs and devices by display name.
Namespace iAdminMobile
Public Class IM_GettingStartedWizard

    ''' <summary>
    ''' Every step panel gets the same 408x240 size at top 72, left 0, so the panels overlap exactly
    ''' and visibility alone decides which step is on screen.
    ''' </summary>
    Private Sub IM_GettingStartedWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = New Size(414, 336)
        Me.numOne.Size = New Size(408, 240)
        numOne.Top = 72
        numOne.Left = 0
        numOne.Visible = True
    End Sub

#Region " One "

    ''' <summary>
    ''' Shows step two and fills Two_MMP with every server-type pack found on disk, marking each row
    ''' with its registration state.
    ''' </summary>
    Private Sub One_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles One_Next.Click
        Me.numTwo.Size = New Size(408, 240)
        numTwo.Top = 72
        numTwo.Left = 0
        numOne.Visible = False
        numTwo.Visible = True
        numThree.Visible = False
        numFour.Visible = False
        numFive.Visible = False
        numSix.Visible = False
        numSeven.Visible = False

        Dim iDoc As New Xml.XmlDocument
        iDoc.XmlResolver = Nothing
        Dim loNode As Xml.XmlNode
        Dim loNodes As Xml.XmlNodeList
        Dim x As Integer
        Dim lsMMPFiles() As String
        Dim lvItem As ListViewItem
        Dim lvSubItem As ListViewItem

        ' Clearing first keeps the list to the packs and registration states found in this pass,
        ' with no rows from an earlier fill.
        Two_MMP.Items.Clear()

        'Purpose: Create an index array for all of the avilable MMP's to choose from.
        For Each item As String In System.IO.Directory.GetDirectories(Application.StartupPath & "\MMP", "*.*")
            ' Only the immediate subfolders of MMP are searched, and only .xml entries directly
            ' inside each one. Forward slashes become backslashes so stored paths always use
            ' backslashes, which MMP_Configure relies on to find the pack's folder and RegisterMMP
            ' compares against stored Module text.
            lsMMPFiles = Array.ConvertAll(System.IO.Directory.GetFileSystemEntries(item, "*.xml"), Function(f) f.Replace("/", "\"))
            For x = 0 To UBound(lsMMPFiles)
                iDoc.Load(lsMMPFiles(x))
                loNode = iDoc.SelectSingleNode("//Type")

                ' The Type match ignores case, and only "server" packs are listed. A .xml file
                ' without a Type node is skipped, and listed ones need a DisplayName node.
                Select Case LCase(loNode?.InnerText)
                    'Purpose: Load the MMP into a ListView if it is the correct type.
                    Case Is = "server"
                        ' IsRegistered matches by display name, so a pack shows as registered if
                        ' any registered pack has the same DisplayName text, even one from another
                        ' file.
                        loNode = iDoc.SelectSingleNode("//DisplayName")
                        'Purpose: Check to if the MMP is already registered before we load it.

                        If IsRegistered(loNode.InnerText) Then
                            ' Each row keeps the pack file path in Tag and "True" or "False" in
                            ' column 1. Two_Register passes Tag to RegisterMMP and Two_Configure
                            ' converts column 1 with CBool, so both depend on this row layout.
                            lvSubItem = Two_MMP.Items.Add(loNode.InnerText)
                            lvSubItem.Tag = lsMMPFiles(x)
                            lvSubItem.SubItems.Add("True")
                            lvSubItem = Nothing
                        Else
                            lvItem = Two_MMP.Items.Add(loNode.InnerText)
                            lvItem.Tag = lsMMPFiles(x)
                            lvItem.SubItems.Add("False")
                            lvItem = Nothing
                        End If
                End Select
            Next
        Next
        iDoc = Nothing
        loNodes = Nothing
        loNode = Nothing

    End Sub

    Private Sub One_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles One_Cancel.Click
        ' Closing ends the wizard. Changes already saved to ServerConfig.xml in earlier steps
        ' remain.
        Close()
    End Sub
#End Region

#Region " Two "

    ''' <summary>
    ''' With nothing selected an empty path is passed on, which makes RegisterMMP show its selection
    ''' warning instead of registering.
    ''' </summary>
    Private Sub Two_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Two_Register.Click
        If Two_MMP.SelectedItems.Count = 0 Then
            Call RegisterMMP("")
        Else
            ' Tag holds the pack file path stored when the list was filled and is converted to
            ' String for the call.
            Call RegisterMMP(Two_MMP.SelectedItems(0).Tag)
        End If
    End Sub

    Private Sub Two_Configure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Two_Configure.Click
        If Two_MMP.SelectedItems.Count = 0 Then Exit Sub
        ' Configuration is offered only for registered rows: CBool turns the "True" or "False"
        ' text in column 1 into the check, and unregistered rows do nothing.
        If CBool(Two_MMP.SelectedItems(0).SubItems(1).Text) Then
            Call MMP_Configure(Two_MMP.SelectedItems(0).Tag)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Cancel on any step only closes the form. Nothing written to ServerConfig.xml by earlier
    ''' steps is undone.
    ''' </summary>
    Private Sub Two_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Two_Cancel.Click
        Close()
    End Sub

    Private Sub Two_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Two_Next.Click
        numThree.Size = New Size(408, 240)
        numThree.Top = 72
        numThree.Left = 0
        numOne.Visible = False
        numTwo.Visible = False
        numThree.Visible = True
        numFour.Visible = False
        numFive.Visible = False
        numSix.Visible = False
        numSeven.Visible = False
    End Sub

#End Region

#Region " Three "

    Private Sub Three_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Three_Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Adds a new Device under the first Devices node, then fills UD_MMP with the display names of
    ''' every registered pack for step four.
    ''' </summary>
    Private Sub Three_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Three_Next.Click
        Dim TempNode As Xml.XmlNode
        Dim DeviceNode As Xml.XmlNode

        'Purpose: Create the specific device and write it to ServerConfig.xml
        Dim _IConfigFile As New Xml.XmlDocument
        _IConfigFile.XmlResolver = Nothing
        Dim i As Integer = 0
        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")
        ' No check is made for an existing device with the same IP, so repeating this step adds
        ' another Device, and Four_Next then updates every device carrying that IP.
        Dim MainNode As Xml.XmlNode = _IConfigFile.SelectSingleNode("//Devices")
        DeviceNode = _IConfigFile.CreateElement("Device")

        ' The child order DisplayName, DeviceIP, MMPs matters because Four_Next reads the IP at
        ' ChildNodes(1) and the pack list at ChildNodes(2).
        TempNode = _IConfigFile.CreateElement("DisplayName")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_DisplayName.Text))
        DeviceNode.AppendChild(TempNode)

        TempNode = _IConfigFile.CreateElement("DeviceIP")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_IPAddress.Text))
        DeviceNode.AppendChild(TempNode)

        TempNode = _IConfigFile.CreateElement("MMPs")
        DeviceNode.AppendChild(TempNode)

        MainNode.AppendChild(DeviceNode)

        _IConfigFile.Save(Application.StartupPath & "\ServerConfig.xml")
        MsgBox("The new device " & UD_DisplayName.Text & " was created successfully.", MsgBoxStyle.Information, "Success")
        'Purpose: Add all of the registered MMP's to the UD_MMP list.

        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")

        ' Each Module holds a pack file path. The pack file is opened to read its DisplayName, so
        ' UD_MMP lists names rather than paths, and those names are what Four_Next writes.
        Dim iNodeList As Xml.XmlNodeList = _IConfigFile.SelectNodes("//Module")
        Dim iDoc As New Xml.XmlDocument
        iDoc.XmlResolver = Nothing

        UD_MMP.Items.Clear()

        For Each item As Xml.XmlNode In iNodeList
            iDoc.Load(item.InnerText)
            Dim iNode As Xml.XmlNode = iDoc.SelectSingleNode("//DisplayName")
            UD_MMP.Items.Add(iNode.InnerText, False)
        Next

        _IConfigFile = Nothing
        MainNode = Nothing
        iNodeList = Nothing

        numFour.Size = New Size(408, 240)
        numFour.Top = 72
        numFour.Left = 0
        numOne.Visible = False
        numTwo.Visible = False
        numThree.Visible = False
        numFour.Visible = True
        numFive.Visible = False
        numSix.Visible = False
        numSeven.Visible = False
    End Sub

    ''' <summary>
    ''' Replaces the pack list of the device whose IP matches UD_IPAddress with the packs checked in
    ''' UD_MMP, saves, and shows step five.
    ''' </summary>
    Private Sub Four_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Four_Next.Click
        Dim x As Integer = 0
        Dim MMPsNode As Xml.XmlNode
        Dim ParentNode As Xml.XmlNode
        Dim NewNode As Xml.XmlNode
        Dim _IConfigFile As New Xml.XmlDocument
        _IConfigFile.XmlResolver = Nothing
        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim iNodeList As Xml.XmlNodeList = _IConfigFile.SelectNodes("//Device")
        For Each item As Xml.XmlNode In iNodeList
            ' Devices are matched by exact IP text at child position 1, so every device with this
            ' IP receives the same pack list.
            If item.ChildNodes(1).InnerText = UD_IPAddress.Text Then
                'Purpose: Clear the current ServerConfig.xml device of any MMP's before re-adding the ListBox
                MMPsNode = item.ChildNodes.Item(2)
                ' ToList takes a snapshot of the children first, because removing nodes while
                ' enumerating the live ChildNodes list would change the list being walked.
                For Each Item_Temp As Xml.XmlNode In MMPsNode.ChildNodes.Cast(Of Xml.XmlNode)().ToList()
                    Item_Temp.RemoveAll()
                    ParentNode = Item_Temp.ParentNode()
                    ParentNode.RemoveChild(Item_Temp)
                Next
                'Purpose: Write the MMP's chosen to the device contained in ServerConfig.xml

                For x = 0 To UD_MMP.CheckedItems.Count - 1
                    NewNode = _IConfigFile.CreateElement("MMP")
                    ' Checked items are the display-name strings added in Three_Next. With none
                    ' checked, the device is left with an empty MMPs element.
                    NewNode.AppendChild(_IConfigFile.CreateTextNode(UD_MMP.CheckedItems(x)))
                    item.ChildNodes.Item(2).AppendChild(NewNode)
                Next
            End If
        Next
        ' The file is saved even when no device matched, in which case its content is unchanged.
        _IConfigFile.Save(Application.StartupPath & "\ServerConfig.xml")

        numFive.Size = New Size(408, 240)
        numFive.Top = 72
        numFive.Left = 0
        numOne.Visible = False
        numTwo.Visible = False
        numThree.Visible = False
        numFour.Visible = False
        numFive.Visible = True
        numSix.Visible = False
        numSeven.Visible = False
    End Sub

    Private Sub Four_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Four_Cancel.Click
        Close()
    End Sub

#End Region

#Region " Five "

    ''' <summary>
    ''' Hands the UD_UserID text box to IM_Auth and shows it modally. The dialog is disposed
    ''' explicitly because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub Five_UserPicker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Five_UserPicker.Click
        Dim _Chooser As New IM_Auth(Me.UD_UserID)
        _Chooser.ShowDialog(Me)
        _Chooser.Dispose()
    End Sub

    Private Sub Five_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Five_Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Adds a new User under the first Users node, then lists every device in UD_PermissionsList
    ''' and pre-checks the devices already granted to a User with this ID.
    ''' </summary>
    Private Sub Five_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Five_Next.Click
        Dim TempNode As Xml.XmlNode
        Dim UserNode As Xml.XmlNode

        'Purpose: Create the specific user and write it to ServerConfig.xml
        Dim _IConfigFile As New Xml.XmlDocument
        _IConfigFile.XmlResolver = Nothing
        Dim i As Integer = 0
        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim MainNode As Xml.XmlNode = _IConfigFile.SelectSingleNode("//Users")
        UserNode = _IConfigFile.CreateElement("User")

        ' The child order FirstName, LastName, E-Mail, UserID, ACL matters because this method and
        ' Six_Next read the UserID at index 3 and the ACL at index 4.
        TempNode = _IConfigFile.CreateElement("FirstName")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_FirstName.Text))
        UserNode.AppendChild(TempNode)

        TempNode = _IConfigFile.CreateElement("LastName")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_LastName.Text))
        UserNode.AppendChild(TempNode)

        TempNode = _IConfigFile.CreateElement("E-Mail")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_Email.Text))
        UserNode.AppendChild(TempNode)

        TempNode = _IConfigFile.CreateElement("UserID")
        TempNode.AppendChild(_IConfigFile.CreateTextNode(UD_UserID.Text))
        UserNode.AppendChild(TempNode)

        ' ACL starts with no children, and Six_Next fills it with ACE elements.
        TempNode = _IConfigFile.CreateElement("ACL")


        UserNode.AppendChild(TempNode)

        MainNode.AppendChild(UserNode)

        _IConfigFile.Save(Application.StartupPath & "\ServerConfig.xml")
        MsgBox("The new user " & UD_FirstName.Text & " " & UD_LastName.Text & " was created successfully.", MsgBoxStyle.Information, "Success")

        'Purpose: Load all of the availible devices into the UD_PermissionsList Listbox
        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")
        ' Every Device in the file is offered, including ones not created in this wizard run, each
        ' listed by its first DisplayName child.
        Dim iNodeList As Xml.XmlNodeList = _IConfigFile.SelectNodes("//Device")
        Dim iNode As Xml.XmlNode
        UD_PermissionsList.Items.Clear()
        For Each item As Xml.XmlNode In iNodeList
            iNode = item.SelectSingleNode("DisplayName")
            UD_PermissionsList.Items.Add(iNode.InnerText, False)
        Next

        'Purpose: Clear all checks for the UD_PermissionsList Listbox
        For i = 0 To UD_PermissionsList.Items.Count - 1
            UD_PermissionsList.SetItemChecked(i, False)
        Next

        'Purpose: The newley created user will have no access on the first viewing.
        'This section is essentialy a place holder that will pull up all of the
        'users current access from before.  Part of making it so that you can use
        'this form to Add/Remove\Change users\'s permissions.

        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")

        ' Users are matched by UserID ignoring case, and each ACE text is compared with the device
        ' names ignoring case. A user just created has an empty ACL, so nothing gets checked
        ' unless an earlier User entry shares the same ID.
        iNodeList = _IConfigFile.SelectNodes("//User")
        For Each item As Xml.XmlNode In iNodeList
            If LCase(item.ChildNodes(3).InnerText) = LCase(UD_UserID.Text) Then

                Dim ACLNode As Xml.XmlNode = item.ChildNodes.Item(4)
                ' Enumerating an XmlNode walks its child nodes, here the ACE elements.
                For Each ACE As Xml.XmlNode In ACLNode
                    For i = 0 To UD_PermissionsList.Items.Count - 1
                        If LCase(UD_PermissionsList.Items.Item(i)) = LCase(ACE.InnerText) Then
                            UD_PermissionsList.SetItemChecked(i, True)
                        End If
                    Next
                Next
            End If
        Next

        numSix.Size = New Size(408, 240)
        numSix.Top = 72
        numSix.Left = 0
        numOne.Visible = False
        numTwo.Visible = False
        numThree.Visible = False
        numFour.Visible = False
        numFive.Visible = False
        numSix.Visible = True
        numSeven.Visible = False
    End Sub

#End Region

#Region " Six "

    ''' <summary>
    ''' Rewrites the ACL of the user whose ID matches UD_UserID with the devices checked in
    ''' UD_PermissionsList, saves, and shows the final step.
    ''' </summary>
    Private Sub Six_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Six_Next.Click
        Dim x As Integer = 0
        Dim Node_Temp As Xml.XmlNode
        Dim ParentNode As Xml.XmlNode
        Dim NewNode As Xml.XmlNode
        Dim _IConfigFile As New Xml.XmlDocument
        _IConfigFile.XmlResolver = Nothing
        _IConfigFile.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim iNodeList As Xml.XmlNodeList = _IConfigFile.SelectNodes("//User")
        For Each item As Xml.XmlNode In iNodeList
            ' This match is exact and case-sensitive at child position 3, and every matching User
            ' gets the same ACL.
            If item.ChildNodes(3).InnerText = UD_UserID.Text Then
                'Purpose: Clear the current ServerConfig.xml user of any permission data before re-adding the ListBox
                Dim NodeList As Xml.XmlNodeList = item.ChildNodes.Item(4).SelectNodes("ACE")
                ' The ACE nodes are copied to a list before removal so that deleting them does not
                ' change the collection being walked.
                For Each Item_Temp As Xml.XmlNode In NodeList.Cast(Of Xml.XmlNode)().ToList()
                    Item_Temp.RemoveAll()
                    ParentNode = Item_Temp.ParentNode()
                    ParentNode.RemoveChild(Item_Temp)
                Next
                'Purpose: Write the ACE's chosen to the User contained in ServerConfig.xml
                For x = 0 To UD_PermissionsList.CheckedItems.Count - 1
                    NewNode = _IConfigFile.CreateElement("ACE")
                    ' Each checked entry is a device display name as listed in Five_Next.
                    NewNode.AppendChild(_IConfigFile.CreateTextNode(UD_PermissionsList.CheckedItems(x)))
                    item.ChildNodes.Item(4).AppendChild(NewNode)
                Next x
            End If
        Next
        _IConfigFile.Save(Application.StartupPath & "\ServerConfig.xml")

        numSeven.Size = New Size(408, 240)
        numSeven.Top = 72
        numSeven.Left = 0
        numOne.Visible = False
        numTwo.Visible = False
        numThree.Visible = False
        numFour.Visible = False
        numFive.Visible = False
        numSix.Visible = False
        numSeven.Visible = True
    End Sub

    Private Sub Six_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Six_Cancel.Click
        Close()
    End Sub

#End Region

#Region " Seven "

    ''' <summary>
    ''' Last step. All data was already saved by the earlier steps, so closing only dismisses the
    ''' form.
    ''' </summary>
    Private Sub Seven_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Seven_Close.Click
        Close()
    End Sub

#End Region

#Region " SubRoutines "

    ''' <summary>
    ''' Returns a boxed Boolean, True as soon as any registered Module's pack file has a DisplayName
    ''' equal, case-sensitively, to the given name. With no modules it returns False.
    ''' ServerConfig.xml and every registered pack file are reloaded on each call, so filling the
    ''' pack list reads the config once per listed pack.
    ''' </summary>
    Private Function IsRegistered(ByVal DisplayName As String) As Object
        Dim iDoc As New Xml.XmlDocument
        iDoc.XmlResolver = Nothing
        Dim iDocTemp As New Xml.XmlDocument
        iDocTemp.XmlResolver = Nothing
        iDoc.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim _iNodeList As Xml.XmlNodeList = iDoc.SelectNodes("//Module")
        Dim iNode As Xml.XmlNode
        Dim iNodeTemp As Xml.XmlNode
        For Each iNode In _iNodeList
            ' The Module text is used directly as the path of the pack file to load.
            iDocTemp.Load(iNode.InnerText)
            iNodeTemp = iDocTemp.SelectSingleNode("//DisplayName")
            If iNodeTemp.InnerText = DisplayName Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds the pack path as a Module under the first RegisteredModules node unless a Module
    ''' already holds the same path, then rebuilds Two_MMP so the new pack shows as registered. The
    ''' caller ignores the result, which is always Nothing.
    ''' </summary>
    Private Function RegisterMMP(ByVal MMP_Path As String) As Object
        Dim x As Integer = 0
        Select Case MMP_Path
            ' Two_Register passes an empty path when no row is selected.
            Case Is = ""
                MsgBox("You must select a MMP to register with iAdmin Mobile.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Function
            Case Else
                Dim Registered As Boolean = False
                Dim iDoc As New Xml.XmlDocument
                iDoc.XmlResolver = Nothing
                iDoc.Load(Application.StartupPath & "\ServerConfig.xml")
                Dim _iNodeList As Xml.XmlNodeList = iDoc.SelectNodes("//Module")
                Dim _iNode As Xml.XmlNode
                For Each _iNode In _iNodeList
                    ' The path comparison ignores case, so C:\App\MMP\Net\pack.xml and
                    ' c:\app\mmp\net\PACK.XML count as the same pack. The loop continues after a
                    ' match, but the flag stays True.
                    If LCase(_iNode.InnerText) = LCase(MMP_Path) Then Registered = True
                Next
                If Registered Then
                    MsgBox("The Mobile Management Pack you chose to register is already registered with iAdmin Mobile.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Else
                    Dim xNode As Xml.XmlNode = iDoc.CreateElement("Module")
                    xNode.AppendChild(iDoc.CreateTextNode(MMP_Path))
                    _iNode = iDoc.SelectSingleNode("//RegisteredModules")

                    _iNode.AppendChild(xNode)
                    ' Saving before the rebuild is required because IsRegistered reads the file
                    ' from disk; otherwise the new pack would still show False. iDoc is then
                    ' reused to load pack files, which is only sound because the config was saved
                    ' first.
                    iDoc.Save(Application.StartupPath & "\ServerConfig.xml")

                    Dim lvItem As ListViewItem
                    Dim lvSubItem As ListViewItem

                    ' Repeats the One_Next listing so every row's state reflects the new
                    ' registration.
                    Two_MMP.Items.Clear()

                    'Purpose: Create an index array for all of the avilable MMP's to choose from.
                    For Each item As String In System.IO.Directory.GetDirectories(Application.StartupPath & "\MMP", "*.*")
                        Dim lsMMPFiles() As String = Array.ConvertAll(System.IO.Directory.GetFileSystemEntries(item, "*.xml"), Function(f) f.Replace("/", "\"))
                        For x = 0 To UBound(lsMMPFiles)
                            iDoc.Load(lsMMPFiles(x))
                            _iNode = iDoc.SelectSingleNode("//Type")

                            Select Case LCase(_iNode?.InnerText)
                                'Purpose: Load the MMP into a ListView if it is the correct type.
                                Case Is = "server"
                                    _iNode = iDoc.SelectSingleNode("//DisplayName")
                                    'Purpose: Check to if the MMP is already registered before we load it.

                                    If IsRegistered(_iNode.InnerText) Then
                                        lvSubItem = Two_MMP.Items.Add(_iNode.InnerText)
                                        lvSubItem.Tag = lsMMPFiles(x)
                                        lvSubItem.SubItems.Add("True")
                                        lvSubItem = Nothing
                                    Else
                                        lvItem = Two_MMP.Items.Add(_iNode.InnerText)
                                        lvItem.Tag = lsMMPFiles(x)
                                        lvItem.SubItems.Add("False")
                                        lvItem = Nothing
                                    End If
                            End Select
                        Next
                    Next
                    iDoc = Nothing
                    _iNodeList = Nothing
                    _iNode = Nothing
                End If
        End Select
    End Function

    ''' <summary>
    ''' Loads the pack's assembly from the pack folder, creates the type named by its Instance node,
    ''' and shows the form its Configure member returns as a dialog owned by the wizard.
    ''' </summary>
    Private Sub MMP_Configure(ByVal MMP As String)
        Dim x As Integer = 0
        Dim iDoc As New Xml.XmlDocument
        iDoc.XmlResolver = Nothing

        Try
            iDoc.Load(MMP)

            ' Removes characters from the end until the path ends in a backslash, leaving the
            ' pack's folder. For example, C:\App\MMP\Net\pack.xml becomes C:\App\MMP\Net\, and the
            ' Assembly file name is then appended to it.
            While Mid(MMP, Len(MMP)) <> "\"
                MMP = Mid(MMP, 1, Len(MMP) - 1)
            End While
            Dim _iNode As Xml.XmlNode = iDoc.SelectSingleNode("//Assembly")

            Dim MMPAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(MMP & _iNode.InnerText)

            _iNode = iDoc.SelectSingleNode("//Instance")

            ' CreateInstance returns Nothing when the type is not found. Configure is called late
            ' bound, and its result must be a Form.
            Dim iObj As Object = MMPAssembly.CreateInstance(_iNode.InnerText)
            Dim ConfigForm As Form = iObj.Configure
            ConfigForm.StartPosition = FormStartPosition.CenterParent

            ConfigForm.ShowDialog(Me)

            _iNode = Nothing
            iDoc = Nothing
        Catch objException As System.Exception
            ' Err reflects the caught exception. A missing Assembly or Instance node, or a type
            ' that cannot be found, leads to a Nothing reference, which maps to 91, and an
            ' ArgumentException maps to 5. Both are reported as the pack having no configuration,
            ' and any other error shows its raw number and description.
            Select Case Err.Number
                Case Is = 5
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case Is = 91
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case Else
                    MsgBox(Err.Number & "  " & Err.Description)
            End Select
        End Try
    End Sub

#End Region

End Class
End Namespace
