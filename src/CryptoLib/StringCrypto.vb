Imports System.Runtime.InteropServices.Marshal
Imports BlowfishLib
Imports System.IO
Imports System.Text


Public Class StringCrypto
    '
    ' A Blowfish cipher is used for strings (passwords and other text)
    ' Critical: this key should be changed and compiled
    ' Each publisher should specify its own blowfish key when using
    ' the crypto library (change before shipping)
    Private Shared clientBlowfish As Blowfish = New Blowfish(New Int32() {&H0, &H0, &H0, &H0}) ' placeholder key
    '
    Public Shared Function EncryptString(ByVal AString As String) As String
        ' Passwords are Base64 encoded before storing
        ' so we need to convert them to BLOB's
        If AString = String.Empty Then
            ' empty strings are not encrypted
            Return (AString)
        End If
        Dim iCrypt As ICompactCryptoTransform
        iCrypt = clientBlowfish.CreateEncryptor
        Dim memStream As MemoryStream
        Try
            memStream = New MemoryStream
            Dim cryptoStream As CompactCryptoStream
            Try
                cryptoStream = New CompactCryptoStream(memStream, iCrypt, CompactCryptoMethod.WriteOnly)
                ' allocate memory to hold the converted string
                Dim ConvString() As Byte
                ReDim ConvString(AString.Length - 1)
                Dim i As Int32
                For i = 0 To AString.Length - 1
                    ConvString(i) = Asc(AString(i))
                Next
                cryptoStream.Write(ConvString, 0, AString.Length)
                cryptoStream.FlushFinalBlock()
                memStream.Position = 0
                ReDim ConvString(memStream.Length - 1)
                memStream.Read(ConvString, 0, memStream.Length)
                Return (Convert.ToBase64String(ConvString))
            Finally
                cryptoStream.Close()
            End Try
        Finally
            memStream.Close()
        End Try
    End Function

    Public Shared Function DecryptString(ByVal AString As String) As String
        ' Passwords are Base64 encoded before storing
        ' so we need to convert them to BLOB's
        If AString = String.Empty Then
            ' emtpy strings are not encrypted
            Return (AString)
        End If
        Dim memStream As MemoryStream
        Dim Decrypted As Char()
        Dim ConvString() As Byte = Convert.FromBase64String(AString)
        Try
            memStream = New MemoryStream
            Dim iCrypt As ICompactCryptoTransform
            iCrypt = clientBlowfish.CreateDecryptor
            Dim cryptoStream As CompactCryptoStream
            Try
                cryptoStream = New CompactCryptoStream(memStream, iCrypt, CompactCryptoMethod.WriteOnly)
                cryptoStream.Write(ConvString, 0, ConvString.Length())
                cryptoStream.FlushFinalBlock()
                memStream.Position = 0
                Dim i As Int32
                Dim s As StringBuilder
                s = New StringBuilder
                ConvString = memStream.ToArray
                For i = 0 To ConvString.Length - 1
                    s.Append(Chr(ConvString(i)))
                Next
                Return s.ToString
            Finally
                cryptoStream.Close()
            End Try
        Finally
            memStream.Close()
        End Try

    End Function

End Class
