''' <summary>
''' Holds one error's description, source, operation and number as public fields, with no logic.
''' </summary>
Public Class WinError
    Public Description As String
    Public Source As String
    Public Operation As String
    Public Number As Integer
End Class
