''' <summary>
''' Drives the module's configuration form as a user would, along with a page that needs the
''' module's client library. The form opens with the credential already set; a new name and password
''' confirmed with OK are saved in the descriptor in a form that differs from the typed name but
''' decrypts back to it. A statistics page signed on with them then shows that account's counters. A
''' second form closed with Cancel leaves the saved password as it was. The library is moved aside,
''' then restored in Finally, so the menu reports the client as not installed.
''' </summary>
Public Class NetWareServerSetupTests
    Public Sub New()
        RegisterModule()
    End Sub

    Private Shared Function Text(ByVal Form As Form, ByVal Name As String) As Control
        Return Form.Controls(Name)
    End Function

    <Fact>
    Public Sub ConfigureSavesTheEncryptedCredentialThatSignOnUses()
        SetCredential("nobody.FS1", "none")
        Dim Configure As Form = Plugin.Configure("FS1 server")
        Configure.Show()
        Assert.Equal("nobody.FS1", Text(Configure, "UserName").Text)
        Text(Configure, "UserName").Text = "jsmith.sales.corp.FS1"
        Text(Configure, "Password").Text = "secret"
        CType(Text(Configure, "OK"), Button).PerformClick()
        Configure.Close()
        Dim Xml As New XmlDocument
        Xml.Load(Descriptor)
        Assert.NotEqual("jsmith.sales.corp.FS1", Xml.SelectSingleNode("//UserName").InnerText)
        Assert.Equal("jsmith.sales.corp.FS1", Crypto.DecryptString(Xml.SelectSingleNode("//UserName").InnerText))
        Assert.Contains("<b>155890</b>", Request("Statistics_Enumerate", "FS1"))

        Configure = Plugin.Configure("")
        Configure.Show()
        Text(Configure, "Password").Text = "changed"
        CType(Text(Configure, "Cancel"), Button).PerformClick()
        Configure.Close()
        Xml.Load(Descriptor)
        Assert.Equal("secret", Crypto.DecryptString(Xml.SelectSingleNode("//Password").InnerText))
    End Sub

    <Fact>
    Public Sub ServerMenuSaysClientNotInstalledWithoutTheClientLibrary()
        Dim Library As String = Path.Combine(Application.StartupPath, "MMP", "NetWareServer", "libcalwin32.so")
        File.Move(Library, Library & ".off")
        Try
            Assert.Equal("Client Not Installed", Request("Default", "FS1"))
        Finally
            File.Move(Library & ".off", Library)
        End Try
    End Sub
End Class
