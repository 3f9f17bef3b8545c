' Checks licensing against ServerConfig.xml in the application folder, using
' CryptoLib.StringCrypto to encrypt and decrypt. IsLicensed reads the name, purchased count and
' key from that file, builds this machine's ID with EnumLicenseID and passes both to Validate. The
' trial checks read UsedDays through the constructor's caller.
Namespace iAdminMobile
Friend Class IM_LicSec
    Dim theCaller As Object

    Public Sub New(ByVal caller As Object)
        theCaller = caller
    End Sub

    Friend Function EnumLicenseID(Optional ByVal RegName As String = "", Optional ByVal ComputerName As String = "", Optional ByVal LicCount As String = "") As Object
        Dim retVal As String
        ' The parts are joined with pipes before encryption, e.g. "Reg", "PC1" and "5" become
        ' "Reg|PC1|5".
        retVal = CryptoLib.StringCrypto.EncryptString(RegName & "|" & ComputerName & "|" & LicCount)
        Return retVal
    End Function

    Friend Function Generate(ByVal key As String) As Object
        Dim retVal As String
        retVal = CryptoLib.StringCrypto.EncryptString(key)
        Return retVal
    End Function

    Friend Function Validate(ByVal Lic_Key As String, ByVal Lic_ID As String) As Boolean
        Try
            ' A key passes when decrypting it twice gives the same trimmed text as decrypting the
            ' ID once; any exception gives False.
            If Trim(CryptoLib.StringCrypto.DecryptString(CryptoLib.StringCrypto.DecryptString(Lic_Key))) = Trim(CryptoLib.StringCrypto.DecryptString(Trim(Lic_ID))) Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    Friend Function AvailableLicenses() As Object
        Dim LicCount As String
        Dim doc As New Xml.XmlDocument
        Dim nodes As Xml.XmlNodeList
        Dim node As Xml.XmlNode
        Dim NodeTotal As Integer = 0
        doc.XmlResolver = Nothing
        doc.Load(Application.StartupPath & "\ServerConfig.xml")
        nodes = doc.SelectNodes("//Device")
        NodeTotal = 0
        For Each node In nodes
            NodeTotal += 1
        Next
        node = doc.SelectSingleNode("//LicensesPurchased")
        LicCount = node.InnerText

        ' E.g. 10 purchased and 3 Device elements give 7; more devices than licenses gives a
        ' negative result.
        Return CDbl(LicCount) - NodeTotal
    End Function

    Friend Function IsTrialOver() As Object
        ' At 30 used days DaysLeft reaches 0 and this turns True; e.g. 12 used leaves 18 days.
        If theCaller.iAdminLock.UsedDays < 30 Then
            Return False
        Else
            Return True
        End If
    End Function

    Friend Function DaysLeft() As Object
        Return 30 - theCaller.iAdminLock.UsedDays
    End Function

    Friend Function IsLicensed() As Object
        Dim Lic_ID As String
        Dim LicCount As String
        Dim Reg_Name As String
        Dim Lic_Key As String
        Dim doc As New Xml.XmlDocument
        Dim node As Xml.XmlNode

        doc.XmlResolver = Nothing
        doc.Load(Application.StartupPath & "\ServerConfig.xml")
        node = doc.SelectSingleNode("//LicensesPurchased")
        LicCount = node.InnerText
        node = doc.SelectSingleNode("//RegistrationName")
        Reg_Name = node.InnerText
        node = doc.SelectSingleNode("//LicenseKey")
        Lic_Key = node.InnerText
        ' The ID includes the machine name, so the key fails on another computer.
        Lic_ID = EnumLicenseID(Reg_Name, System.Environment.MachineName, LicCount)
        If Validate(Lic_Key, Lic_ID) Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
End Namespace
