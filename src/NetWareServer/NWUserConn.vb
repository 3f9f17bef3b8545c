''' <summary>
''' Holds one connection as five strings, with the date and the time kept in separate fields.
''' </summary>
Public Class NWUserConn
    Public Name As String
    Public Network As String
    Public Node As String
    Public DateStamp As String
    Public TimeStamp As String
End Class
