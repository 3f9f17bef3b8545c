Imports System.Xml

''' <summary>
''' Edits the NDS credential in the module's descriptor NetWareServer.xml that Server_Logon signs
''' on with: UserName (user.context.SERVER) and Password, both kept encrypted with CryptoLib. OK
''' saves them; Cancel leaves the file as it was.
''' </summary>
Public Class Configure
    Private XmlFile As String
    Private Crypto As Object

    Public Sub New(ByVal XmlFolder As String)
        InitializeComponent()
        XmlFile = XmlFolder & "NetWareServer.xml"
        Crypto = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\CryptoLib.dll").CreateInstance("CryptoLib.StringCrypto")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(XmlFile)
        ' A credential not set yet (or not readable) shows as empty fields.
        Try
            UserName.Text = Crypto.DecryptString(xmlDoc.SelectSingleNode("//UserName").InnerText)
            Password.Text = Crypto.DecryptString(xmlDoc.SelectSingleNode("//Password").InnerText)
        Catch
        End Try
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(XmlFile)
        xmlDoc.SelectSingleNode("//UserName").InnerText = Crypto.EncryptString(UserName.Text)
        xmlDoc.SelectSingleNode("//Password").InnerText = Crypto.EncryptString(Password.Text)
        xmlDoc.Save(XmlFile)
        DialogResult = DialogResult.OK
    End Sub
End Class
