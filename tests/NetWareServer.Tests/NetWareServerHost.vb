' What the tests of the NetWare module share: the module registered in the test's install folder,
' its credential, and the module loaded as the web dispatch loads it.
Module NetWareServerHost
    Public ReadOnly Descriptor As String = Application.StartupPath & "\MMP\NetWareServer\NetWareServer.xml"

    Public Sub RegisterModule()
        File.WriteAllText(Application.StartupPath & "\ServerConfig.xml", "<ServerConfig><RegisteredModules><Module>" &
            Descriptor & "</Module></RegisteredModules></ServerConfig>")
    End Sub

    Public Function Crypto() As Object
        Return Reflection.Assembly.LoadFrom(Application.StartupPath & "\CryptoLib.dll").CreateInstance("CryptoLib.StringCrypto")
    End Function

    Public Sub SetCredential(ByVal UserName As String, ByVal Password As String)
        Dim Xml As New XmlDocument
        Xml.Load(Descriptor)
        Xml.SelectSingleNode("//UserName").InnerText = Crypto.EncryptString(UserName)
        Xml.SelectSingleNode("//Password").InnerText = Crypto.EncryptString(Password)
        Xml.Save(Descriptor)
    End Sub

    ''' <summary>
    ''' The instance the descriptor names, from the assembly it names, loaded by a path with "/"
    ''' only: Mono then finds the module's own libcalwin32.so beside it.
    ''' </summary>
    Public Function Plugin() As Object
        Dim Xml As New XmlDocument
        Xml.Load(Descriptor)
        Return Reflection.Assembly.LoadFrom(Path.Combine(Application.StartupPath, "MMP", "NetWareServer", Xml.SelectSingleNode("//Assembly").InnerText)).CreateInstance(Xml.SelectSingleNode("//Instance").InnerText)
    End Function

    Public Function Request(ByVal Action As String, ByVal Args As String, Optional ByVal Form As NameValueCollection = Nothing) As String
        Return Plugin.Request(Action, Args, If(Form, New NameValueCollection), "admin.corp.FS1")
    End Function
End Module
