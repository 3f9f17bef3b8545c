' Runs the main administration window: startup, menu navigation, a global error trap, and adding,
' changing and removing users and devices kept in ServerConfig.xml beside the executable. Every
' editing method loads the whole XML file, changes it, saves it, shows a confirmation and then
' calls UD_Refresh, which rebuilds both tree branches and the permission list from the saved file.
' Selecting a tree node decides which property tabs appear and stores the node's tag in
' SelectedUserDevice, so the remove and modify methods act on whatever node was selected last.
' Users are matched on UserID and devices on DeviceIP, and a user's ACE entries hold device
' display names.
Imports System.Xml
Imports System.Threading

Namespace iAdminMobile
Partial Public Class IM_GUI

  Inherits System.Windows.Forms.Form


#Region " Main GUI Form Load, Splash Screen, Menu Click Event "
  ''' <summary>
  ''' Startup runs in a fixed order: error trap, tab layout, first-run wizard, license check, then
  ''' MMPs, server settings, the user and device tree, service status and log. The wizard and
  ''' licensing dialogs are modal, so the lists load only after they close.
  ''' </summary>
  Private Sub IM_GUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    'Catch any untrapped errors
    AddHandler Application.ThreadException, AddressOf OnThreadException

    Me.Height = 565
    ' Only the summary tab is shown at first; UD_Tree_AfterSelect inserts the property tabs when a
    ' user or device node is picked.
    Me.UD_TabControl.TabPages.Clear()
    Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)

    Me.IM_WebBrowser.Navigate("http://www.product-site.example/AppNews.asp")

    Dim LicCheck As IM_LicSec

    'Load the xml file
    Dim NewDocument As New XmlDocument
    NewDocument.Load(Application.StartupPath & "\ServerConfig.xml")

    Dim ConfigNode As XmlNode
    ConfigNode = NewDocument.SelectSingleNode("//ShowGettingStarted")

    ' The element text is compared with True through VB's implicit conversion, so text such as
    ' "True" opens the wizard.
    If ConfigNode.InnerText = True Then
      Dim Wizard As New IAdminMobile.IM_GettingStartedWizard()
      Wizard.ShowDialog(Me)

      'Load the xml file
      NewDocument.Load(Application.StartupPath & "\ServerConfig.xml")

      ' The file is read again after the wizard closes, so the save below starts from the file's
      ' current contents instead of the copy loaded before the dialog opened. Assigning False
      ' stores the text "False", so the wizard is skipped on the next start.
      ConfigNode = NewDocument.SelectSingleNode("//ShowGettingStarted")
      ConfigNode.InnerText = False
      NewDocument.Save(Application.StartupPath & "\ServerConfig.xml")


    End If


    LicCheck = New IM_LicSec(Me)
    ' Only an unlicensed install gets a message. An expired trial, or one with zero or fewer days
    ' left, shows an error and opens the licensing dialog. Otherwise the remaining days are shown,
    ' for example "You have 12 days left". In every case startup continues once the message or
    ' dialog closes.
    If LicCheck.IsLicensed() = False Then

      If LicCheck.IsTrialOver() = True Then
        MsgBox("Sorry, Your trial period has expired. Please visit product-site.example to purchase a valid license. Thank you! support@product-site.example", MsgBoxStyle.Critical, "iAdmin Mobile")
        Dim i As New IM_Licensing()
        i.ShowDialog(Me)

      ElseIf LicCheck.DaysLeft() <= 0 Then
        MsgBox("Sorry, Your trial period has expired. Please visit product-site.example to purchase a valid license. Thank you! support@product-site.example", MsgBoxStyle.Critical, "iAdmin Mobile")
        Dim i As New IM_Licensing()
        i.ShowDialog(Me)

      Else
        MsgBox("You have " & LicCheck.DaysLeft() & " days left on your iAdmin Mobile trial! To purcahse a valid license please visit us at http://www.product-site.example", MsgBoxStyle.Exclamation, "iAdmin Mobile")
      End If
    End If

    MMP_ListMMP()
    SC_LoadServerConfig()
    UD_Refresh()

    SC_UpdateServiceStatus()


    SC_LoadiAdminLog()

  End Sub
#Region " Main Menu Click Event Handlers "
  ''' <summary>
  ''' The program is started by bare file name with no directory, so it must be found through the
  ''' normal process-start lookup.
  ''' </summary>
  Private Sub Menu_Diagnostics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Diagnostics.Click
    Dim Proc As New System.Diagnostics.Process
    Proc.StartInfo.FileName = "welbeNor.exe"
    Proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
    Proc.Start()
  End Sub
  Private Sub Menu_Licensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Licensing.Click
    Dim i As New IM_Licensing()
    i.ShowDialog(Me)

  End Sub
  Private Sub MENU_GettingStarted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_GettingStarted.Click
    Dim Wizard As New IAdminMobile.IM_GettingStartedWizard()
    Wizard.ShowDialog(Me)

  End Sub
  Private Sub MENU_iAdminMobile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_iAdminMobile.Click
    ' The menu items select main tab pages by position: 0 here, 1 for users and devices, 2 for
    ' server configuration, 3 for MMP. Reordering the pages in the designer changes which page
    ' each item opens.
    Me.IM_Menu_Main.TabPages(0).Selected = True
  End Sub
  Private Sub MENU_UsersDevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_UsersDevices.Click
    Me.IM_Menu_Main.TabPages(1).Selected = True
  End Sub
  Private Sub MENU_ServerConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_ServerConfig.Click
    Me.IM_Menu_Main.TabPages(2).Selected = True
  End Sub
  Private Sub MENU_MMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_MMP.Click
    Me.IM_Menu_Main.TabPages(3).Selected = True
  End Sub
  Private Sub MENU_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_Exit.Click
    Me.Dispose(True)
  End Sub
  Private Sub MENU_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_About.Click
    Dim About As New IM_About()
    About.ShowDialog(Me)
  End Sub
  Private Sub MENU_SSLLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENU_SSLLog.Click
    Dim Proc As New System.Diagnostics.Process

    Proc.StartInfo.FileName = "notepad.exe"
    ' The path is wrapped in double quotes so notepad gets it as one argument even when the
    ' startup folder contains spaces. The working directory is set to the SSL subfolder.
    Proc.StartInfo.Arguments = """" & Application.StartupPath & "\SSL\event.log"""
    Proc.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "SSL")
    Proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
    Proc.Start()
  End Sub
#End Region

#End Region

#Region " Thread Error Handler "
  ''' <summary>
  ''' Receives unhandled exceptions from the Windows Forms UI thread once IM_GUI_Load registers it.
  ''' It only shows the message, so the application keeps running after the dialog is dismissed.
  ''' </summary>
  Friend Sub OnThreadException(ByVal sender As Object, ByVal t As ThreadExceptionEventArgs)
    Dim ex As System.Exception = t.Exception

    Dim errorMsg As String = String.Format("We're sorry, an untrapped error occurred.{0}The error message was:{0}{1}", vbCrLf, ex.Message)
    MessageBox.Show(errorMsg, "Global Exception Trap", MessageBoxButtons.OK, MessageBoxIcon.Warning)

  End Sub

#End Region

#Region " Manage Users and Devices "

  ''' <summary>
  ''' Appends one User element under the first Users element. Its children are written as FirstName,
  ''' LastName, E-Mail, UserID, ACL, and this order matters because User_Remove and User_Modify read
  ''' UserID at index 3 and ACL at index 4. A UserID that is already present is not rejected; both
  ''' entries then match in the remove and modify methods.
  ''' </summary>
  Private Function User_Add()

    Dim xmlNewDoc As New XmlDocument
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")

    Dim iResult As Integer
    Dim NewNode2 As XmlNode
    Dim UserNode As XmlNode

    Dim NewNode As XmlNode
    Dim NewElement As XmlNode


    Dim TN As TreeNode
    Dim N As TreeNode
    iResult = 0

    'Get the Users element
    UserNode = xmlNewDoc.SelectSingleNode("//Users")

    'Set the new element
    NewElement = xmlNewDoc.CreateElement("User")

    'Set up each child element
    NewNode = xmlNewDoc.CreateElement("FirstName")
    NewNode.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_FirstName.Text))
    NewElement.AppendChild(NewNode)

    NewNode = xmlNewDoc.CreateElement("LastName")
    NewNode.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_LastName.Text))
    NewElement.AppendChild(NewNode)

    NewNode = xmlNewDoc.CreateElement("E-Mail")
    NewNode.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_Email.Text))
    NewElement.AppendChild(NewNode)

    NewNode = xmlNewDoc.CreateElement("UserID")
    NewNode.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_UserID.Text))
    NewElement.AppendChild(NewNode)

    NewNode = xmlNewDoc.CreateElement("ACL")


    ' Writes one ACE per checked permission, in checked order; with nothing checked the ACL stays
    ' empty. The items are device display names filled in by UD_Refresh, so checking two devices
    ' gives two ACE elements holding those names.
    For iResult = 0 To Me.UD_PermissionsList.CheckedItems.Count - 1

      NewNode2 = xmlNewDoc.CreateElement("ACE")
      NewNode2.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_PermissionsList.CheckedItems.Item(iResult)))
      NewNode.AppendChild(NewNode2)

    Next

    NewElement.AppendChild(NewNode)


    'Add the new node to the document
    UserNode.AppendChild(NewElement)

    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")

    'Inform End User
    MsgBox("The new user " & Me.UD_FirstName.Text & " " & Me.UD_LastName.Text & _
    " was created successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")


    'Write them and refresh the list
    N = Me.UD_Tree.Nodes(0)
    ' UD_Refresh at the end clears both branches and rebuilds them from the file, so this node is
    ' replaced by one built from the saved User element.
    TN = N.Nodes.Add(Me.UD_FirstName.Text & " " & Me.UD_LastName.Text)
    TN.Tag = Me.UD_UserID.Text
    TN = Nothing
    N = Nothing
    UD_Refresh()
  End Function
  ''' <summary>
  ''' Deletes every User whose fourth child, the UserID, equals SelectedUserDevice, which is the tag
  ''' of the user node picked in the tree. The confirmation uses the name fields, which still show
  ''' the selected user.
  ''' </summary>
  Private Function User_Remove()


    Dim TN As TreeNode
    'Load the xml file
    Dim xmlNewDoc As New XmlDocument
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")


    'Get all user/device nodes and put it into a collection
    Dim UserNode As XmlNodeList
    UserNode = xmlNewDoc.SelectNodes("//User")

    Dim MyNode As XmlNode
    Dim ParentNode As XmlNode
    ' The matches are copied into a List first so that detaching nodes from the document does not
    ' disturb the loop. RemoveAll clears each node's children and attributes before the node is
    ' removed from its parent.
    For Each MyNode In UserNode.Cast(Of XmlNode)().ToList()
      If MyNode.ChildNodes.Item(3).InnerText = SelectedUserDevice Then
        MyNode.RemoveAll()
        ParentNode = MyNode.ParentNode
        ParentNode.RemoveChild(MyNode)
      End If
    Next

    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")

    'Inform End User
    MsgBox("The user " & Me.UD_FirstName.Text & " " & Me.UD_LastName.Text & _
    " was deleted successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")


    'Hide all tabs
    Me.UD_TabControl.TabPages.Clear()
    ' Only the summary tab is left, so the deleted user's property pages are no longer offered.
    Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)


    ' User nodes carry the UserID in Tag, so matching the Tag removes the same user from the tree;
    ' UD_Refresh then rebuilds the tree from the file.
    For Each TN In Me.UD_Tree.Nodes(0).Nodes.Cast(Of TreeNode)().ToList()
      If TN.Tag = SelectedUserDevice Then
        TN.Remove()
      End If
    Next

    UD_Refresh()


  End Function
  ''' <summary>
  ''' Overwrites each User whose UserID equals SelectedUserDevice from the form fields, by child
  ''' position: 0 first name, 1 last name, 2 e-mail, 3 UserID, 4 ACL. A User whose children are
  ''' stored in another order would have values written into the wrong elements.
  ''' </summary>
  Private Function User_Modify()


    Dim iResult As Integer
    Dim NewNode2 As XmlNode
    iResult = 0


    'Load the xml file
    Dim xmlNewDoc As New XmlDocument
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")


    'Get all user/device nodes and put it into a collection
    Dim UserNode As XmlNodeList
    UserNode = xmlNewDoc.SelectNodes("//User")

    Dim MyNode As XmlNode
    ' A plain For Each over the live list is enough here because User nodes are only changed, not
    ' removed.
    For Each MyNode In UserNode
      If MyNode.ChildNodes.Item(3).InnerText = SelectedUserDevice Then

        MyNode.ChildNodes.Item(0).InnerText = Me.UD_FirstName.Text
        MyNode.ChildNodes.Item(1).InnerText = Me.UD_LastName.Text
        MyNode.ChildNodes.Item(2).InnerText = Me.UD_Email.Text
        MyNode.ChildNodes.Item(3).InnerText = Me.UD_UserID.Text

        Dim ACE_Collection As XmlNodeList
        ACE_Collection = MyNode.ChildNodes.Item(4).SelectNodes("ACE")

        Dim MyACE As XmlNode
        Dim ParentNode As XmlNode

        ' All ACE children are removed, through a copied list, and then replaced by the checked
        ' permissions. Unchecking a device therefore drops it from this user's ACL.
        For Each MyACE In ACE_Collection.Cast(Of XmlNode)().ToList()
          MyACE.RemoveAll()
          ParentNode = MyACE.ParentNode
          ParentNode.RemoveChild(MyACE)

        Next


        For iResult = 0 To Me.UD_PermissionsList.CheckedItems.Count - 1


          NewNode2 = xmlNewDoc.CreateElement("ACE")
          NewNode2.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_PermissionsList.CheckedItems.Item(iResult)))

          MyNode.ChildNodes.Item(4).AppendChild(NewNode2)


        Next

      End If
    Next

    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")

    'Inform End User
    MsgBox("The user " & Me.UD_FirstName.Text & " " & Me.UD_LastName.Text & _
    " has been updated successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")

    UD_Refresh()


  End Function
  ''' <summary>
  ''' Adds a Device only when licenses allow it. If AvailableLicenses is below zero or equal to
  ''' zero, a message is shown and nothing is written; a value of 2, for example, lets the device be
  ''' saved.
  ''' </summary>
  Private Function Device_Add()


    Dim Lic_Chk As New IM_LicSec(Me)

    If Lic_Chk.AvailableLicenses() < 0 Then
      MsgBox("iAdmin Mobile has detected that you are under licensed. Please purchase additional licenses or remove servers that no longer need to be managed! The iAdmin Mobile service will not begin until licensing requirements are met!")
      Exit Function
    ElseIf Lic_Chk.AvailableLicenses() = 0 Then
      MsgBox("Sorry, you do not have any available licenses left. Please go to http://www.product-site.example to purchase additional licenses. Thank you!")
      Exit Function
    End If

    Dim xmlNewDoc As New XmlDocument
    Dim iResult As Integer
    Dim NewNode1, NewNode2 As XmlNode
    Dim DeviceNode As XmlNode
    Dim NewElement As XmlNode

    Dim M As TreeNode
    Dim TN As TreeNode
    iResult = 0
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")

    ' Device children are written as DisplayName, DeviceIP, MMPs. Device_Remove and Device_Modify
    ' read them by these positions: 1 for the IP and 2 for the MMP list.
    DeviceNode = xmlNewDoc.SelectSingleNode("//Devices")

    'Set the new element
    NewElement = xmlNewDoc.CreateElement("Device")

    NewNode1 = xmlNewDoc.CreateElement("DisplayName")
    NewNode1.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_DisplayName.Text))
    NewElement.AppendChild(NewNode1)

    NewNode1 = xmlNewDoc.CreateElement("DeviceIP")
    NewNode1.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_IPAddress.Text))
    NewElement.AppendChild(NewNode1)

    NewNode1 = xmlNewDoc.CreateElement("MMPs")


    ' Writes one MMP element per checked item in UD_MMP; with nothing checked the MMPs element
    ' stays empty.
    For iResult = 0 To Me.UD_MMP.CheckedItems.Count - 1

      NewNode2 = xmlNewDoc.CreateElement("MMP")
      NewNode2.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_MMP.CheckedItems.Item(iResult)))
      NewNode1.AppendChild(NewNode2)

    Next

    NewElement.AppendChild(NewNode1)
    DeviceNode.AppendChild(NewElement)

    ' Save
    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")


    MsgBox("The new device " & Me.UD_DisplayName.Text & _
    " was created successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")

    M = Me.UD_Tree.Nodes(1)
    TN = M.Nodes.Add(Me.UD_DisplayName.Text)
    ' Device nodes carry the IP in Tag and use image 1, which sets them apart from user nodes,
    ' whose image index is not set.
    TN.Tag = Me.UD_IPAddress.Text
    TN.ImageIndex = 1
    TN.SelectedImageIndex = 1
    TN = Nothing

    M = Nothing

    ' The display name becomes a permission option that can be granted to users; UD_Refresh clears
    ' and refills this list from the file straight after.
    Me.UD_PermissionsList.Items.Add(Me.UD_DisplayName.Text, False)
    UD_Refresh()

  End Function
  ''' <summary>
  ''' Deletes every Device whose second child, the DeviceIP, equals SelectedUserDevice. It then
  ''' deletes ACEs from all users' ACLs, matching on the text in UD_DisplayName rather than on the
  ''' name stored in the removed Device.
  ''' </summary>
  Private Function Device_Remove()

    Dim iResult As Integer
    Dim TN As TreeNode
    Dim MyNode As XmlNode
    Dim ParentNode As XmlNode

    Dim ParentNode2 As XmlNode

    'Load the xml file
    Dim xmlNewDoc As New XmlDocument
    iResult = 0
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")


    'Get all user/device nodes and put it into a collection
    Dim DeviceNodes As XmlNodeList
    DeviceNodes = xmlNewDoc.SelectNodes("//Device")

    ' The matches are copied to a list before removal, as in User_Remove.
    For Each MyNode In DeviceNodes.Cast(Of XmlNode)().ToList()
      If MyNode.ChildNodes.Item(1).InnerText = SelectedUserDevice Then
        MyNode.RemoveAll()
        ParentNode = MyNode.ParentNode
        ParentNode.RemoveChild(MyNode)
      End If
    Next

    'Get all ACE Nodes 
    'And delete the ones for this device

    Dim ACENode As XmlNodeList
    ' Searches ACE entries in every user's ACL and removes those whose text equals the device's
    ' display name.
    ACENode = xmlNewDoc.SelectNodes("//ACE")

    For Each MyNode In ACENode.Cast(Of XmlNode)().ToList()

      If MyNode.InnerText = Me.UD_DisplayName.Text Then
        MyNode.RemoveAll()
        ParentNode2 = MyNode.ParentNode
        ParentNode2.RemoveChild(MyNode)
      End If
    Next


    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")

    Me.UD_PermissionsList.Items.Remove(Me.UD_DisplayName.Text)

    MsgBox("The device " & Me.UD_DisplayName.Text & _
  " was deleted successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")

    'Hide all tabs
    Me.UD_TabControl.TabPages.Clear()
    Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)

    ' Device nodes sit under the second root node, index 1, with the IP as Tag.
    For Each TN In Me.UD_Tree.Nodes(1).Nodes.Cast(Of TreeNode)().ToList()
      If TN.Tag = SelectedUserDevice Then
        TN.Remove()
      End If
    Next

    UD_Refresh()


  End Function
  ''' <summary>
  ''' Updates each Device whose DeviceIP equals SelectedUserDevice. It renames matching ACEs,
  ''' overwrites the name and IP by position, and then replaces its MMP children with the items
  ''' checked in UD_MMP.
  ''' </summary>
  Private Function Device_Modify()

    Dim iResult As Integer
    iResult = 0

    'Load the xml file
    Dim xmlNewDoc As New XmlDocument
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")


    'Get all user/device nodes and put it into a collection
    Dim DeviceNodes As XmlNodeList
    DeviceNodes = xmlNewDoc.SelectNodes("//Device")

    Dim MyNode As XmlNode
    Dim MMPsNode As XmlNode
    Dim NewNode1 As XmlNode
    Dim ParentNode As XmlNode

    For Each MyNode In DeviceNodes
      If MyNode.ChildNodes.Item(1).InnerText = SelectedUserDevice Then

        ' Users' ACEs hold the display name, so they take the new one.
        For Each ACE As XmlNode In xmlNewDoc.SelectNodes("//ACE")
          ' This must run before the DisplayName child is overwritten, because the ACEs hold the
          ' old name read from child 0. For example, renaming "Mail1" to "Mail2" changes every ACE
          ' reading "Mail1" into "Mail2".
          If ACE.InnerText = MyNode.ChildNodes.Item(0).InnerText Then ACE.InnerText = Me.UD_DisplayName.Text
        Next
        MyNode.ChildNodes.Item(0).InnerText = Me.UD_DisplayName.Text
        MyNode.ChildNodes.Item(1).InnerText = Me.UD_IPAddress.Text

        MMPsNode = MyNode.ChildNodes.Item(2)

        Dim MyMMP As XmlNode


        ' Every child of MMPs is removed through a copied list before the checked items are
        ' appended, so the stored list matches the current check state.
        For Each MyMMP In MMPsNode.ChildNodes.Cast(Of XmlNode)().ToList()
          MyMMP.RemoveAll()
          ParentNode = MyMMP.ParentNode
          ParentNode.RemoveChild(MyMMP)

        Next


        For iResult = 0 To Me.UD_MMP.CheckedItems.Count - 1


          NewNode1 = xmlNewDoc.CreateElement("MMP")
          NewNode1.AppendChild(xmlNewDoc.CreateTextNode(Me.UD_MMP.CheckedItems.Item(iResult)))
          MyNode.ChildNodes.Item(2).AppendChild(NewNode1)


        Next

      End If
    Next


    xmlNewDoc.Save(Application.StartupPath & "\ServerConfig.xml")

    'Inform End User

    MsgBox("The device " & SelectedUserDevice & _
  " has been updated successfully.", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Information, "Success")

    UD_Refresh()


  End Function
  ''' <summary>
  ''' Rebuilds the users and devices view from ServerConfig.xml. It clears both branches and all
  ''' edit fields, then adds one node per User (text "First Last", tag UserID) and one per Device
  ''' (text is the display name, tag is the IP, and the name is also added to the permission list).
  ''' With 2 users and 3 devices the labels read "Number of Users: 2" and "Number of Managed
  ''' Devices: 3".
  ''' </summary>
  Public Function UD_Refresh()

    Dim xmlNewDoc As New XmlDocument
    Dim iResult As Integer

    Dim NodeText As String
    Dim NodeTag As String

    Dim TN As TreeNode
    Dim N As TreeNode
    iResult = 0


    'Reset tree
    Me.UD_Tree.Nodes(0).Nodes.Clear()
    Me.UD_Tree.Nodes(1).Nodes.Clear()


    Me.UD_FirstName.Text = ""
    Me.UD_LastName.Text = ""
    Me.UD_Email.Text = ""
    Me.UD_UserID.Text = ""
    ' Clearing the fields and lists here leaves no user or device loaded after a save or delete.
    Me.UD_PermissionsList.Items.Clear()

    Me.UD_DisplayName.Text = ""
    Me.UD_IPAddress.Text = ""
    Me.UD_MMP.Items.Clear()


    MMP_ListMMP()
    'add to both tree and permissions select box

    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")

    'Get all user/device nodes and put it into a collection
    Dim RecordNodes As XmlNodeList
    RecordNodes = xmlNewDoc.SelectNodes("//User")

    Dim MyNode As XmlNode

    Dim ChildNode As XmlNode

    iResult = 0

    For Each MyNode In RecordNodes
      NodeText = ""
      NodeTag = ""

      ' Here children are looked up by name, unlike the positional reads in the modify and remove
      ' methods, so their order does not matter for display.
      ChildNode = MyNode.SelectSingleNode("FirstName")
      NodeText = ChildNode.InnerText & " "
      ChildNode = MyNode.SelectSingleNode("LastName")
      NodeText = NodeText & ChildNode.InnerText
      ChildNode = MyNode.SelectSingleNode("UserID")
      NodeTag = ChildNode.InnerText

      'Write them and refresh the list
      N = Me.UD_Tree.Nodes(0)
      TN = N.Nodes.Add(NodeText)
      TN.Tag = NodeTag
      TN = Nothing
      N = Nothing

      iResult = iResult + 1
    Next
    Me.UD_NumberOfUsers.Text = "Number of Users: " & iResult


    'Get all Device nodes and put it into a collection
    xmlNewDoc.Load(Application.StartupPath & "\ServerConfig.xml")
    RecordNodes = xmlNewDoc.SelectNodes("//Device")

    iResult = 0


    For Each MyNode In RecordNodes
      NodeText = ""
      NodeTag = ""

      ChildNode = MyNode.SelectSingleNode("DisplayName")
      NodeText = ChildNode.InnerText

      ChildNode = MyNode.SelectSingleNode("DeviceIP")
      NodeTag = ChildNode.InnerText

      'Write them and refresh the list
      Dim M As TreeNode
      M = Me.UD_Tree.Nodes(1)
      TN = M.Nodes.Add(NodeText)
      TN.ImageIndex = 1
      TN.SelectedImageIndex = 1
      TN.Tag = NodeTag
      TN = Nothing
      M = Nothing
      ' Each device display name becomes an unchecked permission option; this is the text that
      ' User_Add and User_Modify store in ACE elements.
      Me.UD_PermissionsList.Items.Add(NodeText, False)

      iResult = iResult + 1

    Next
    Me.UD_NumberOfDevices.Text = "Number of Managed Devices: " & iResult


    'Check Licensing
    Dim Lic_Chk As New IM_LicSec(Me)


    ' A negative count shows this warning on every refresh, so it appears after each add, change
    ' or delete until the count is no longer negative. A count of zero shows nothing here, while
    ' Device_Add still refuses new devices.
    If Lic_Chk.AvailableLicenses() < 0 Then
      MsgBox("iAdmin Mobile has detected that you are over licensed. Please purchase additional licenses or remove servers that no longer need to be managed! The iAdmin Mobile service will not begin until licensing requirements are met!")

    ElseIf Lic_Chk.AvailableLicenses() = 0 Then

    End If


    '-----Clean up
    xmlNewDoc = Nothing
    RecordNodes = Nothing
    MyNode = Nothing
    ChildNode = Nothing
    NodeText = Nothing
    NodeTag = Nothing


  End Function

#End Region

#Region " User Authentication GUI Click Funtions "
  Private Sub UD_UserPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_UserPicker.Click

    ' IM_Auth is given the UD_UserID text box itself. The dialog is disposed explicitly because
    ' ShowDialog does not dispose the form when it closes.
    Dim Auth As New IM_Auth(Me.UD_UserID)
    Auth.ShowDialog(Me)
    Auth.Dispose()

  End Sub
#End Region

#Region " Shared Methods "
  Private Sub UD_Tree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles UD_Tree.AfterSelect
    ' With On Error Resume Next, a failing statement is skipped and the handler continues with the
    ' next one, so the tabs and selection fields are still set even if a property load fails.
    On Error Resume Next
    ' The three branch nodes show only the summary tab. Testing them first avoids reading
    ' e.Node.Parent, which is Nothing for a root node.
    If e.Node.Text = "Users" Or e.Node.Text = "Managed Devices" Or e.Node.Text = "Mobile Devices" Then

      Me.UD_TabControl.TabPages.Clear()
      Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)

    Else
      ' Nodes whose parent has any other text, such as "Mobile Devices", match no case and leave
      ' the tabs unchanged.
      Select Case e.Node.Parent.Text

        Case "Users"
          Me.UD_TabControl.TabPages.Clear()
          Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)
          Me.UD_TabControl.TabPages.Insert(1, Me.UD_Tab_UserProp)
          Me.UD_TabControl.TabPages.Insert(2, Me.UD_Tab_AssignPermissions)
          Me.UD_TabControl.TabPages(1).Selected = True
          UD_LoadUserProperties(e.Node.Tag)
          UpdateUserDevice = True
          ' SelectedUserDevice receives the node's Tag, which is the UserID for a user and the IP
          ' for a device. Every remove and modify method matches against this value.
          SelectedUserDevice = e.Node.Tag

        Case "Managed Devices"
          Me.UD_TabControl.TabPages.Clear()
          Me.UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)
          Me.UD_TabControl.TabPages.Insert(1, Me.UD_Tab_DevProp)
          Me.UD_TabControl.TabPages.Insert(2, Me.UD_Tab_DevMMP)
          Me.UD_TabControl.TabPages(1).Selected = True
          UD_LoadDeviceProperties(e.Node.Tag)
          UpdateUserDevice = True
          SelectedUserDevice = e.Node.Tag
      End Select
    End If
  End Sub


#End Region

End Class
End Namespace
