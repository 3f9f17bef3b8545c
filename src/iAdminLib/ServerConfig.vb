' Finds the first Module entry in ServerConfig.xml beside the executable that contains the given
' text, ignoring case, and returns it cut back to its last backslash.
Imports System.Xml
Imports System.Windows.Forms

Public Class ServerConfig
    Public Function Path(ByVal MMP As String) As String
        Dim ServerConfig As New Xml.XmlDocument
        ServerConfig.XmlResolver = Nothing
        ServerConfig.Load(Application.StartupPath & "\ServerConfig.xml")
        Dim Node As XmlNode
        Dim NodeList As XmlNodeList = ServerConfig.SelectNodes("//Module")
        For Each Node In NodeList
            If InStr(LCase(Node.InnerText), LCase(MMP)) <> 0 Then
                MMP = Node.InnerText
                ' Drops trailing characters until a backslash ends the string, so "C:\App\mod.exe"
                ' becomes "C:\App\". Text without a backslash shrinks to nothing. With no match,
                ' the input comes back unchanged.
                While Len(MMP) > 0 AndAlso Mid(MMP, Len(MMP)) <> "\"
                    MMP = Mid(MMP, 1, Len(MMP) - 1)
                End While
                Exit For
            End If
        Next
        Path = MMP
    End Function
End Class
