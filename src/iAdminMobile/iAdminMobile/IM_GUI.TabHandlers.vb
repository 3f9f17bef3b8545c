Option Explicit On 
Namespace iAdminMobile
Partial Public Class IM_GUI
    Inherits System.Windows.Forms.Form

#Region "Users/Devices"

    Private Sub UD_LoadUserProperties(ByVal ID As String)
        'Need this for the loop below
        Dim i As Integer

        'Now declare our variable to iterate through our nodelist
        Dim UD_Node As System.Xml.XmlNode

        'Declare our variable for the List
        Dim UD_NodeList As System.Xml.XmlNodeList

        'Create an instance of the xmldocument object model
        Dim xmlDoc As New System.Xml.XmlDocument

        ' Un-check all items on the permission list 
        For i = 0 To UD_PermissionsList.Items.Count - 1
            ' All checks are cleared first, so an unknown ID or a user with no permissions never
            ' keeps the previous user's checks.
            UD_PermissionsList.SetItemChecked(i, False)
        Next

        'Load our application config or data store
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        'Load the List of Modules
        UD_NodeList = xmlDoc.SelectNodes("//User")

        'Iterate our list using a foreach loop
        For Each UD_Node In UD_NodeList

            ' Load the user properties
            If LCase(UD_Node.ChildNodes.Item(3).InnerText) = LCase(ID) Then
                ' Children are read by position: 0 first name, 1 last name, 2 email, 3 user ID.
                ' The element order in ServerConfig.xml must stay the same. IDs match
                ' case-insensitively. If the ID appears more than once, the last match fills the
                ' text boxes.
                UD_FirstName.Text = UD_Node.ChildNodes.Item(0).InnerText
                UD_LastName.Text = UD_Node.ChildNodes.Item(1).InnerText
                UD_Email.Text = UD_Node.ChildNodes.Item(2).InnerText
                UD_UserID.Text = UD_Node.ChildNodes.Item(3).InnerText
            End If

            If LCase(UD_Node.ChildNodes.Item(3).InnerText) = LCase(ID) Then
                'Load all of the permissions
                Dim UD_ACLNode As System.Xml.XmlNode
                Dim UD_ACENode As System.Xml.XmlNode

                ' Child 4 holds the permission elements. Each is compared case-insensitively with
                ' the list items, and the matching items are checked. With duplicate IDs, the
                ' permissions of all matches are combined.
                UD_ACLNode = UD_Node.ChildNodes.Item(4)

                'Iterate through each permission 
                For Each UD_ACENode In UD_ACLNode
                    For i = 0 To UD_PermissionsList.Items.Count - 1
                        If LCase(UD_PermissionsList.Items(i)) = LCase(UD_ACENode.InnerText) Then
                            UD_PermissionsList.SetItemChecked(i, True)
                        End If
                    Next
                Next
            End If

        Next

    End Sub
    Private Sub UD_LoadDeviceProperties(ByVal ID As String)
        'Need this for the loop below
        Dim i As Integer

        'Now declare our variable to iterate through our nodelist
        Dim UD_Node As System.Xml.XmlNode

        'Declare our variable for the List
        Dim UD_NodeList As System.Xml.XmlNodeList

        'Create an instance of the xmldocument object model
        Dim xmlDoc As New System.Xml.XmlDocument

        ' Un-check all items on the permission list 
        For i = 0 To UD_MMP.Items.Count - 1
            UD_MMP.SetItemChecked(i, False)
        Next

        'Load our application config or data store
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        'Load the List of Modules
        UD_NodeList = xmlDoc.SelectNodes("//Device")

        'Iterate our list using a foreach loop
        For Each UD_Node In UD_NodeList

            ' Load the user properties
            If LCase(UD_Node.ChildNodes.Item(1).InnerText) = LCase(ID) Then
                ' Device children by position: 0 display name, 1 IP address (also used as the
                ' lookup ID), 2 the assigned MMP list.
                UD_DisplayName.Text = UD_Node.ChildNodes.Item(0).InnerText
                UD_IPAddress.Text = UD_Node.ChildNodes.Item(1).InnerText
            End If

            If LCase(UD_Node.ChildNodes.Item(1).InnerText) = LCase(ID) Then
                'Load all of the MMPs
                Dim UD_MMPsNode As System.Xml.XmlNode
                Dim UD_MMPNode As System.Xml.XmlNode

                ' The MMP names are matched against UD_MMP items, which hold module display names
                ' filled in by MMP_ListMMP.
                UD_MMPsNode = UD_Node.ChildNodes.Item(2)

                'Iterate through each MMP 
                For Each UD_MMPNode In UD_MMPsNode
                    For i = 0 To UD_MMP.Items.Count - 1
                        If LCase(UD_MMP.Items(i)) = LCase(UD_MMPNode.InnerText) Then
                            UD_MMP.SetItemChecked(i, True)
                        End If
                    Next
                Next
            End If
        Next
    End Sub

    Private Sub UD_Configure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_Configure.Click
        Dim iLoop As Integer = 0

        Try
            Dim AssemblyFile As String
            'Now we need to strip off the \ and the EXE from the AssemblyFile
            AssemblyFile = MMP_Path(CType(UD_MMP.SelectedItem, String))
            ' Trim characters from the end until a backslash is left, to get the folder that holds
            ' the module's XML descriptor. For example, "C:\MMP\Ping\Ping.xml" becomes
            ' "C:\MMP\Ping\", and the assembly name read below is appended to it.
            While Mid(AssemblyFile, Len(AssemblyFile)) <> "\"
                AssemblyFile = Mid(AssemblyFile, 1, Len(AssemblyFile) - 1)
            End While

            Dim Descriptor As New System.Xml.XmlDocument
            With Descriptor
                .Load(MMP_Path(CType(UD_MMP.SelectedItem, String)))
            End With

            'Declare our assembly
            Dim MMPAssembly As System.Reflection.Assembly

            'Create a node object to store our node name
            Dim node As System.Xml.XmlNode

            'Now we need to search our collection for the internal name (our node value)
            node = Descriptor.SelectSingleNode("//Assembly")

            'Now load our MMP assembly object with the assembly
            MMPAssembly = System.Reflection.Assembly.LoadFrom(AssemblyFile & node.InnerText)

            'Retrieve the class we want to load
            node = Descriptor.SelectSingleNode("//Instance")

            'Create our instance
            Dim ComponentObject As Object
            ' CreateInstance needs the full type name and returns Nothing when the type is not
            ' found. The Configure call below then raises error 91, which the Catch reports as "no
            ' configuration".
            ComponentObject = MMPAssembly.CreateInstance(node.InnerText)

            'Configure the MMP
            Dim ConfigForm As Form
            ' This is a late-bound call, so the created class must expose a Configure method that
            ' takes a string and returns a Form. A missing member raises error 438, handled below.
            ' The device's display name is passed so the module can configure that device.
            ConfigForm = CType(ComponentObject.Configure(UD_DisplayName.Text), Form)
            ConfigForm.StartPosition = FormStartPosition.CenterParent
            ConfigForm.ShowDialog(Me)
            ' Destroy our objects
            node = Nothing
            Descriptor = Nothing
        Catch ex As Exception
            ' If a particular MMP does not have any configuration information, we will 
            ' let the user know
            Select Case Err.Number
                Case 5  ' Err 5 = Invalid Procedure Call 
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case 91 ' Err 91 = Nothing returned to us from the string assembly
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case 438 ' Err 438 = Late binding error, just skip it
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case Else ' Some other error
                    MsgBox(CType(Err.Number, String) & "  " & Err.Description)
            End Select
        End Try

    End Sub

    Private Sub UD_Licensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_Licensing.Click
        Dim a As New IM_Licensing
        a.ShowDialog(Me)
    End Sub

    Private Sub UD_AddNewDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_AddNewDevice.Click
        Dim i As Integer = 0
        UpdateUserDevice = False

        ' Reset all of the user parameters to null
        UD_DisplayName.Text = ""
        UD_IPAddress.Text = ""
        For i = 0 To UD_MMP.Items.Count - 1
            UD_MMP.SetItemChecked(i, False)
        Next

        ' Clear the collection of tabs that are currently loaded
        UD_TabControl.TabPages.Clear()

        ' Reinsert the tabs in their original order
        UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)
        ' Tabs are reinserted in a fixed order so that index 1 is the device properties tab, which
        ' the selection below relies on.
        UD_TabControl.TabPages.Insert(1, Me.UD_Tab_DevProp)
        UD_TabControl.TabPages.Insert(2, Me.UD_Tab_DevMMP)

        ' Display the UD_Tab_DevProp tab 
        UD_TabControl.TabPages(1).Selected = True
    End Sub

    Private Sub UD_CreateNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_CreateNewUser.Click
        Dim i As Integer = 0
        UpdateUserDevice = False
        ' Reset all of the user parameters to null
        UD_FirstName.Text = ""
        UD_LastName.Text = ""
        UD_Email.Text = ""
        UD_UserID.Text = ""
        For i = 0 To UD_PermissionsList.Items.Count - 1
            UD_PermissionsList.SetItemChecked(i, False)
        Next

        ' Clear the collection of tabs that are currently loaded
        UD_TabControl.TabPages.Clear()

        ' Reinsert the tabs in their original order
        UD_TabControl.TabPages.Insert(0, Me.UD_Tab_Summary)
        ' Index 1 must be the user properties tab for the selection below.
        UD_TabControl.TabPages.Insert(1, Me.UD_Tab_UserProp)
        UD_TabControl.TabPages.Insert(2, Me.UD_Tab_AssignPermissions)

        ' Display the UD_Tab_UserProp 
        UD_TabControl.TabPages(1).Selected = True
    End Sub

    Private Sub UD_DeviceSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_DeviceSave.Click
        ' The mode set by UD_AddNewDevice_Click or by loading a device decides between modify and
        ' add.
        If UpdateUserDevice Then
            Device_Modify()
        Else
            Device_Add()
        End If
    End Sub

    Private Sub UD_UserSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_UserSave.Click
        If UpdateUserDevice Then
            User_Modify()
        Else
            User_Add()
        End If
    End Sub

    Private Sub UD_UserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_UserDelete.Click
        User_Remove()
    End Sub

    Private Sub UD_DeviceDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_DeviceDelete.Click
        Device_Remove()
    End Sub

#End Region

#Region "iAdmin Configuration"

    Private Sub SC_UseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC_UseDefault.CheckedChanged
        ' Determine what the check state is
        Select Case SC_UseDefault.CheckState
            Case CheckState.Checked
                ' Set the port number
                SC_PortNumber.Text = "1980"
                ' The port box is locked while the default is in use, so only unchecking allows a
                ' custom value.
                SC_PortNumber.Enabled = False
            Case CheckState.Unchecked
                ' Enable the text box
                SC_PortNumber.Enabled = True
        End Select
    End Sub

    Private Sub SC_LoadServerConfig()
        ' Need a variable to store the results
        Dim Result As System.Net.IPHostEntry

        ' Lets load our server configuration store (xml)
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        ' Get the current IP address for windows
        Result = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName)
        ' Only the first address of the host is shown, even when the machine has several.
        SC_IPAddress.Text = Result.AddressList.GetValue(0).ToString

        ' Get the current server port number for the service
        Dim xmlNode As System.Xml.XmlNode
        xmlNode = xmlDoc.SelectSingleNode("//ServerPort")
        ' A ServerPort element must exist. Without it, SelectSingleNode returns Nothing and this
        ' line throws.
        SC_PortNumber.Text = xmlNode.InnerText

        ' Check to see if we are using the default or custom setting
        If SC_PortNumber.Text = "1980" Then
            ' Setting Checked raises SC_UseDefault_CheckedChanged, which also rewrites
            ' SC_PortNumber's text and enabled state.
            SC_UseDefault.Checked = True
        Else
            SC_UseDefault.Checked = False
        End If
    End Sub
    Private Sub SC_UpdateConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC_UpdateConfig.Click
        ' Lets load our server configuration store (xml)
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        ' Get the current server port number for the service
        Dim xmlNode As System.Xml.XmlNode
        xmlNode = xmlDoc.SelectSingleNode("//ServerPort")
        ' Changes only ServerConfig.xml. The running service is not restarted here.
        xmlNode.InnerText = SC_PortNumber.Text
        xmlDoc.Save(Application.StartupPath & "\" & "ServerConfig.xml")

        MsgBox("The iAdmin Mobile Server Configuration was updated succesfully!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Success")
    End Sub

    Private Sub SC_UpdateServiceStatus()
        ' Lets detect if an error condition occures, this can happen sometimes if we have an incomplete configuration
        Try
            ' Detect in the event our service has been halted
            SC_LoggedOnAs.Text = ""

            ' Determine if the service is online, offile or paused
            Select Case SC.Status
                Case ServiceProcess.ServiceControllerStatus.Paused
                    StatusBar1.Text = "iAdmin Mobile: Paused"
                    SC_Status.Text = "Paused"
                    SC_Status.ForeColor = System.Drawing.Color.Black
                Case ServiceProcess.ServiceControllerStatus.Running
                    StatusBar1.Text = "iAdmin Mobile: Online"
                    SC_Status.Text = "Online"
                    SC_Status.ForeColor = System.Drawing.Color.LimeGreen
                Case ServiceProcess.ServiceControllerStatus.Stopped
                    StatusBar1.Text = "iAdmin Mobile: Offline"
                    SC_Status.Text = "Offline"
                    SC_Status.ForeColor = System.Drawing.Color.Red
                Case Else
                    StatusBar1.Text = "iAdmin Mobile: Unknown"
                    SC_Status.Text = "Unknown"
                    SC_Status.ForeColor = System.Drawing.Color.Black
            End Select

            ' Update the account in which the service is running as
            Dim key As Microsoft.Win32.RegistryKey
            ' If the key is missing, OpenSubKey returns Nothing and GetValue throws, so the Catch
            ' shows "Unknown".
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\iAdminMobile")
            SC_LoggedOnAs.Text = CType(key.GetValue("ObjectName"), String)
            key.Close()
        Catch ex As Exception
            ' Set the default state to unknown
            StatusBar1.Text = "iAdmin Mobile: Unknown"
            SC_Status.Text = "Unknown"
            SC_Status.ForeColor = System.Drawing.Color.Black
            SC_LoggedOnAs.Text = "Unknown"
        End Try
    End Sub

    Private Sub SC_RestartiAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC_RestartiAdmin.Click

        ' An error in stopping is skipped, so a stopped service is started; a failure to start is
        ' reported.
        On Error Resume Next

        ' Stop the service
        SC.Stop()
        ' Both waits run on the UI thread and give up after 30 seconds: a service that has not
        ' stopped by then cannot be started, and one that has not started is reported.
        SC.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
        On Error GoTo Failed
        SC.Start()
        SC.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))

        MsgBox("The iAdmin Mobile service has been restarted successfully.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Success")
        Exit Sub
Failed:
        MsgBox("The iAdmin Mobile service could not be restarted: " & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
    End Sub

    Private Sub SC_LoadiAdminLog()
        ' Lets load our server configuration store (xml)
        Dim Log As New iAdminLog.iAdminLog
        Dim xmlNodes As Microsoft.VisualBasic.Collection = Log.ReadLog()
        Dim xmLog As iAdminLog.iAdminLogEntry
        Dim lvItem As System.Windows.Forms.ListViewItem

        For Each xmLog In xmlNodes
            lvItem = iAdminLogView.Items.Add("")
            ' Each entry gets a blank first column with image 3. The sub-items must follow the
            ' column order of iAdminLogView.
            lvItem.ImageIndex = 3
            lvItem.SubItems.Add(xmLog.EntryType)
            lvItem.SubItems.Add(xmLog.EntryDate)
            lvItem.SubItems.Add(xmLog.EntryTime)
            lvItem.SubItems.Add(xmLog.EntrySource)
            lvItem.SubItems.Add(xmLog.EntryMessage)
            lvItem = Nothing
        Next
    End Sub

    Private Sub SC_ConfigureSSL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC_ConfigureSSL.Click
        Dim SSLDialog As New IM_ConfigureSSL
        SSLDialog.ShowDialog(Me)
    End Sub

#End Region

#Region "Mobile Management Protocols"

    Private Sub MMP_ConfigureMMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMP_ConfigureMMP.Click
        MMP_Configure()
    End Sub

    Private Sub MMP_Configure()
        Dim iLoop As Integer = 0

        Try
            Dim AssemblyFile As String
            ' The Tag holds the descriptor path set in MMP_ListMMP. An empty selection makes
            ' SelectedItems(0) throw, which the Catch handles.
            AssemblyFile = CType(MMPList.SelectedItems(0).Tag, String)
            While Mid(AssemblyFile, Len(AssemblyFile)) <> "\"
                AssemblyFile = Mid(AssemblyFile, 1, Len(AssemblyFile) - 1)
            End While

            ' Load the document
            Dim Descriptor As New System.Xml.XmlDocument
            With Descriptor
                .Load(MMPList.SelectedItems(0).Tag)
            End With

            'Declare our assembly
            Dim MMPAssembly As System.Reflection.Assembly

            'Create a node object to store our node name
            Dim node As System.Xml.XmlNode

            'Now we need to search our collection for the internal name (our node value)
            node = Descriptor.SelectSingleNode("//Assembly")

            'Now load our MMP assembly object with the assembly
            MMPAssembly = System.Reflection.Assembly.LoadFrom(AssemblyFile & node.InnerText)

            'Retrieve the class we want to load
            node = Descriptor.SelectSingleNode("//Instance")

            'Create our instance
            Dim ComponentObject As Object
            ComponentObject = MMPAssembly.CreateInstance(node.InnerText)

            'Configure the MMP
            Dim ConfigForm As Form
            ' An empty string is passed because no device is selected in this context.
            ConfigForm = CType(ComponentObject.Configure(""), Form)
            ConfigForm.StartPosition = FormStartPosition.CenterParent
            ConfigForm.ShowDialog(Me)

            ' Destroy our objects
            node = Nothing
            Descriptor = Nothing
        Catch ex As Exception
            ' If a particular MMP does not have any configuration information, we will 
            ' let the user known
            Select Case Err.Number
                Case 5  ' Err 5 = Invalid Procedure Call 
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case 91 ' Err 91 = Nothing returned to us from the string assembly
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case 438 ' Err 438 = Late binding error, just skip it
                    MsgBox("Error: The selected MMP does not have any specific configuration information.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Error")
                Case Else ' Some other error
                    MsgBox(CType(Err.Number, String) & "  " & Err.Description)
            End Select
        End Try

    End Sub

    Private Sub MMP_RegisterMMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMP_RegisterMMP.Click
        Dim MMPDialog As New IM_MMP(Me)
        MMPDialog.ShowDialog(Me)
    End Sub

    Public Sub MMP_ListMMP()
        ' Lets load our server configuration store (xml)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlDoc2 As New System.Xml.XmlDocument
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        ' Load the list of modules into our listview
        Dim xmlNodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("//Module")
        Dim xmlNode As System.Xml.XmlNode
        Dim xmlNode2 As System.Xml.XmlNode
        Dim lvItem As System.Windows.Forms.ListViewItem
        MMPList.Items.Clear()
        For Each xmlNode In xmlNodes
            ' Each Module element's text is the path to that module's descriptor XML. Loading it
            ' into xmlDoc2 replaces the previous module's content.
            xmlDoc2.Load(xmlNode.InnerText)

            ' Add to the mmp collection
            xmlNode2 = xmlDoc2.SelectSingleNode("//DisplayName")
            ' The display name is the key used by MMP_Path and by the device MMP assignments.
            lvItem = MMPList.Items.Add(xmlNode2.InnerText)
            ' The Tag keeps the descriptor path for MMP_Configure and MMP_RemoveMMP_Click.
            lvItem.Tag = xmlNode.InnerText

            ' Add to the device configuration list
            UD_MMP.Items.Add(xmlNode2.InnerText, False)

            ' Get the version info
            xmlNode2 = xmlDoc2.SelectSingleNode("//Version")
            lvItem.SubItems.Add(xmlNode2.InnerText)
            lvItem = Nothing
        Next
        xmlDoc = Nothing
        xmlNode = Nothing
        xmlNodes = Nothing

    End Sub

    Private Sub MMP_RemoveMMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMP_RemoveMMP.Click
        ' Is the selected item in our container?
        If MMPList.SelectedItems.Count = 0 Then Exit Sub
        Dim iLoop As Integer = 0
        Dim sText As String
        Dim sPath As String
        Dim xmlDoc As New System.Xml.XmlDocument

        ' Path and name are captured before the list item is removed, because the selection is
        ' gone after Remove.
        sPath = CType(MMPList.SelectedItems(0).Tag, String)
        sText = MMPList.SelectedItems(0).Text

        ' Remove the item from our list
        MMPList.SelectedItems(0).Remove()

        ' Load the xmldocument
        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")
        ' Load the xmlnodelist
        Dim node As System.Xml.XmlNode
        Dim node2 As System.Xml.XmlNode
        Dim nodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("//Module")

        For Each node In nodes.Cast(Of System.Xml.XmlNode)().ToList()
            ' Exact, case-sensitive match on the descriptor path stored in the item's Tag.
            If node.InnerText = sPath Then
                node2 = node
                node = node.ParentNode
                node.RemoveChild(node2)
                xmlDoc.Save(Application.StartupPath & "\" & "ServerConfig.xml")
            End If
        Next

        ' Load the xmlnodelist
        nodes = xmlDoc.SelectNodes("//MMP")

        ' Device assignments store the module's display name. Removing a module therefore also
        ' removes it from every device that had it assigned.
        For Each node In nodes.Cast(Of System.Xml.XmlNode)().ToList()
            If node.InnerText = sText Then
                node2 = node
                node = node.ParentNode
                node.RemoveChild(node2)
                xmlDoc.Save(Application.StartupPath & "\" & "ServerConfig.xml")
            End If
        Next

        ' Clean up our objects
        xmlDoc = Nothing
        node = Nothing
        node2 = Nothing
        nodes = Nothing

        ' Refresh the lists
        UD_Refresh()

    End Sub

    Private Sub MMPList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MMPList.DoubleClick
        MMP_Configure()
    End Sub

    Private Sub MMP_Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MMP_Link.LinkClicked
        Dim p As New System.Diagnostics.Process

        ' Setup our process to load IE with our URL
        p.StartInfo.FileName = "iexplore.exe"
        p.StartInfo.Arguments = "http://www.mmp-catalog.example/MMP/MMP.asp"
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub

    ''' <summary>
    ''' Returns the path of the first module whose descriptor DisplayName matches exactly, with
    ''' case. If nothing matches, the function returns Nothing.
    ''' </summary>
    Private Function MMP_Path(ByVal MMP_DisplayName As String) As String
        ' Lets load our server configuration store (xml)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlDoc2 As New System.Xml.XmlDocument

        xmlDoc.Load(Application.StartupPath & "\" & "ServerConfig.xml")

        ' Load the list of modules 
        Dim xmlNodes As System.Xml.XmlNodeList = xmlDoc.SelectNodes("//Module")
        Dim xmlNode As System.Xml.XmlNode
        Dim xmlNode2 As System.Xml.XmlNode

        For Each xmlNode In xmlNodes
            xmlDoc2.Load(xmlNode.InnerText)

            ' Add to the mmp collection
            xmlNode2 = xmlDoc2.SelectSingleNode("//DisplayName")
            If xmlNode2.InnerText = MMP_DisplayName Then
                MMP_Path = xmlNode.InnerText
                Exit Function
            End If
        Next
        xmlDoc = Nothing
        xmlNode = Nothing
        xmlNodes = Nothing
    End Function

#End Region

#Region "Help"

    Private Sub Menu_Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Contents.Click
        Dim p As New System.Diagnostics.Process
        ' Setup our process to load the install guide
        p.StartInfo.FileName = Application.StartupPath & "\Doc\iAdminMobile-InstallGuide.pdf"
        p.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "Doc")
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub

    Private Sub Help_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help_Button.Click
        Dim p As New System.Diagnostics.Process
        ' Setup our process to load the install guide
        p.StartInfo.FileName = Application.StartupPath & "\Doc\iAdminMobile-InstallGuide.pdf"
        p.StartInfo.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "Doc")
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub

#End Region

End Class
End Namespace
