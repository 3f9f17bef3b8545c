' Stand-in (stubs/WindowsHost): Windows' COM GetObject for the WMI ("winmgmts:") and ADSI
' ("WinNT:") monikers the code binds to. Compiled into a VB project on non-Windows builds by
' WindowsHost.targets; a module member in the project's namespace shadows the VB runtime's
' Interaction.GetObject for unqualified calls, so the callers stay unchanged. The objects come
' from the WindowsHost library, which keeps the server's state in one XML data file.
Friend Module WindowsHostGetObject
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return WindowsHost.Host.GetObject(PathName, [Class])
    End Function
End Module
