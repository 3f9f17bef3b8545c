' Shows and edits the licensing settings kept in ServerConfig.xml in the application's startup
' folder. On load, the registration name, purchased count and key are read into text boxes, and
' the status labels are filled in. Each text box's TextChanged handler reloads the file, writes
' its one element and saves it again, so the file always follows the form. Lic_ID is rebuilt by
' IM_LicSec.EnumLicenseID from the name, the machine name and the purchased count. Lic_Key is
' checked by IM_LicSec.Validate against that ID.
Imports System.Windows.Forms
Imports System.Xml

Namespace iAdminMobile
Public Class IM_Licensing
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Status labels start in the unregistered state, and a valid key found while loading
    ''' overwrites them.
    ''' </summary>
    Private Sub IM_Licensing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        stat_reguser.Text = "Registered User: <Unregistered>"
        stat_available.Text = "Available: 0"
        stat_inuse.Text = "In Use: 0"
        stat_status.Text = "License Status: ERROR"

        'Ok. Now. First, let's load the xml!
        Dim _XD As New XmlDocument
        ' With no resolver, DTDs or entities that the file refers to are not fetched.
        _XD.XmlResolver = Nothing
        _XD.Load(Application.StartupPath & "\ServerConfig.xml")
        ' The "//" path matches the first element with that name anywhere in the file; if the
        ' element is absent, _XN is Nothing and reading InnerText throws.
        Dim _XN As XmlNode = _XD.SelectSingleNode("//LicensesPurchased")
        Lic_Purchased.Text = _XN.InnerText
        Dim whocares As XmlNode
        'Load reguser
        whocares = _XD.SelectSingleNode("//RegistrationName")
        ' Setting Text raises Lic_RegName_TextChanged, which rebuilds Lic_ID and rewrites the file
        ' before the next field is read.
        Lic_RegName.Text = whocares.InnerText
        'Load Licenses purchased
        whocares = _XD.SelectSingleNode("//LicensesPurchased")
        Lic_Purchased.Text = whocares.InnerText
        'Load License key
        whocares = _XD.SelectSingleNode("//LicenseKey")
        ' This assignment runs Lic_Key_TextChanged, so the key is validated against the Lic_ID
        ' built from the name and count loaded above.
        Lic_Key.Text = whocares.InnerText
        _XD.Save(Application.StartupPath & "\ServerConfig.xml")
        Dim _LS As New IM_LicSec(Me)
        Lic_ID.Text = _LS.EnumLicenseID(Lic_RegName.Text, Environment.MachineName, Lic_Purchased.Text)
        'Populate license info
        Dim inuse As Integer
        inuse = 0
        ' Reloading brings in the values that the TextChanged handlers saved during the steps
        ' above.
        _XD.Load(Application.StartupPath & "\ServerConfig.xml")

        Dim _XNs As XmlNodeList
        _XNs = _XD.SelectNodes("//Device")
        inuse = 0
        ' Each Device element counts as one license in use; for example, three Device elements
        ' give "In Use: 3", replacing the blank "In Use: " that a valid key leaves.
        For Each _XN1 As XmlNode In _XNs
            inuse = inuse + 1
        Next
        stat_inuse.Text = "In Use: " & inuse
    End Sub

    ''' <summary>
    ''' The ID depends on the name, so it is recomputed before the new name is saved.
    ''' </summary>
    Private Sub Lic_RegName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lic_RegName.TextChanged
        Dim _LS As New IM_LicSec(Me)
        Lic_ID.Text = _LS.EnumLicenseID(Lic_RegName.Text, Environment.MachineName, Lic_Purchased.Text)
        'Save data
        Dim _XD As New XmlDocument
        _XD.XmlResolver = Nothing
        _XD.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim _XN As XmlNode = _XD.SelectSingleNode("//RegistrationName")
        _XN.InnerText = (Lic_RegName.Text)
        _XD.Save(Application.StartupPath & "\ServerConfig.xml")
    End Sub

    ''' <summary>
    ''' Same as the name handler, but stores LicensesPurchased, which is also an input to the ID.
    ''' </summary>
    Private Sub Lic_Purchased_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lic_Purchased.TextChanged
        Dim _LS As New IM_LicSec(Me)
        Lic_ID.Text = _LS.EnumLicenseID(Lic_RegName.Text, Environment.MachineName, Lic_Purchased.Text)
        'Save data
        Dim _XD As New XmlDocument
        _XD.XmlResolver = Nothing
        _XD.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim _XN As XmlNode = _XD.SelectSingleNode("//LicensesPurchased")
        _XN.InnerText = (Lic_Purchased.Text)
        _XD.Save(Application.StartupPath & "\ServerConfig.xml")
    End Sub

    Private Sub Lic_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lic_Close.Click
        Close()
    End Sub

    ''' <summary>
    ''' The key is saved before validation, so even a rejected key stays in the file.
    ''' </summary>
    Private Sub Lic_Key_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lic_Key.TextChanged
        'Save data
        Dim _XD As New XmlDocument
        _XD.XmlResolver = Nothing
        _XD.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim _XN As XmlNode = _XD.SelectSingleNode("//LicenseKey")
        _XN.InnerText = (Lic_Key.Text)
        _XD.Save(Application.StartupPath & "\ServerConfig.xml")
        Dim _LS As New IM_LicSec(Me)
        If _LS.Validate(Lic_Key.Text, Lic_ID.Text) = True Then
            'Valid key
            stat_reguser.Text = "Registered User: " & Lic_RegName.Text
            stat_available.Text = "Available: " & Lic_Purchased.Text
            stat_status.Text = "License Status: OK"
            stat_inuse.Text = "In Use: "
        Else
            'Invalid key
            stat_reguser.Text = "Registered User: <Unregistered>"
            stat_available.Text = "Available: 0"
            stat_inuse.Text = "In Use: 0"
            stat_status.Text = "License Status: ERROR"
        End If
    End Sub

    ''' <summary>
    ''' Wraps the displayed license ID in a DataObject and places it on the clipboard.
    ''' </summary>
    Private Sub Lic_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lic_Copy.Click
        Dim _LicCopy As New DataObject()
        _LicCopy.SetData(Lic_ID.Text)

        Clipboard.SetDataObject(_LicCopy)
    End Sub
End Class
End Namespace
