' StringCrypto over the Blowfish library, as the licence check and the NetWare module use it.
Imports CryptoLib

Public Class StringCryptoTests
    <Theory>
    <InlineData("8 chars!")>
    <InlineData("admin.staff.acme.FS1")>
    Public Sub EncryptedTextDecryptsBack(Text As String)
        Dim Encrypted As String = StringCrypto.EncryptString(Text)
        Assert.NotEqual(Text, Encrypted)
        Assert.Equal(0, Convert.FromBase64String(Encrypted).Length Mod 8)
        Assert.Equal(Text, StringCrypto.DecryptString(Encrypted))
    End Sub

    <Fact>
    Public Sub EmptyTextPassesThroughUnencrypted()
        Assert.Equal("", StringCrypto.EncryptString(""))
        Assert.Equal("", StringCrypto.DecryptString(""))
    End Sub

    <Fact>
    Public Sub TextThatIsNotCiphertextFailsToDecrypt()
        Assert.ThrowsAny(Of Exception)(Function() StringCrypto.DecryptString(Convert.ToBase64String(New Byte() {1, 2, 3})))
        Assert.ThrowsAny(Of Exception)(Function() StringCrypto.DecryptString(Convert.ToBase64String(New Byte(7) {})))
    End Sub

    ' The console's licence check (IM_LicSec.Validate): a key not made by the vendor must not
    ' validate, such as the ID itself, the ID merely Base64-encoded (valid were the cipher an
    ' identity), or plain text.
    <Fact>
    Public Sub KeyNotMadeByTheVendorIsRefused()
        Dim LicSec As Object = Activator.CreateInstance(Type.GetType("iAdminMobile.IM_LicSec, App"), New Object() {Nothing})
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim Id As String = LicSec.GetType().GetMethod("EnumLicenseID", Flags).Invoke(LicSec, New Object() {"Reg Name", "HOST", "10"})
        For Each Key As String In New String() {Id, Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(Id)), "Reg Name|HOST|10"}
            Assert.False(LicSec.GetType().GetMethod("Validate", Flags).Invoke(LicSec, New Object() {Key, Id}), Key)
        Next
    End Sub
End Class
