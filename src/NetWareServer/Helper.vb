Module Helper
    ''' <summary>
    ''' Splits Value at Delimiter into a 0-based array, as Split does; empty or missing Value gives
    ''' one empty element, so Request can always read the server from element 0.
    ''' </summary>
    Public Function String2Array(ByVal Value As String, ByVal Delimiter As String) As Array
        Return Split(Value, Delimiter)
    End Function
End Module
