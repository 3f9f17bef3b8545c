Imports iAdminLog.Log

''' <summary>
''' Space figures are kept as strings, so callers must parse them before doing any arithmetic.
''' </summary>
Public Class VolumeStats
    Public HostServer As String
    Public LastModified As String
    Public Loaded As String
    Public PurgeableSpace As String
    Public Removable As String
    Public TotalSpace As String
    Public UnusableSpace As String
    Public UsedSpace As String
    Public Namespaces As String
End Class

''' <summary>
''' Number is the only numeric field; the other three are free text.
''' </summary>
Public Class NWError
    Public Description As String
    Public Source As String
    Public Operation As String
    Public Number As Integer
End Class

''' <summary>
''' Version is stored beside Major, Minor and Revision, and nothing here keeps them in step.
''' </summary>
Public Class NLMDetails
    Public Name As String
    Public Major As String
    Public Minor As String
    Public Revision As String
    Public DateStamp As String
    Public Copyright As String
    Public Description As String
    Public Version As String
End Class

''' <summary>
''' A bare name and value pair.
''' </summary>
Public Class NWParameter
    Public ParameterName As String
    Public ParameterData As String
End Class
