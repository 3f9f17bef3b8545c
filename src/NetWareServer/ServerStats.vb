''' <summary>
''' Holds a set of server counters, each stored as a string rather than a number. Nothing here
''' parses, checks or updates the values, so whatever fills the fields decides their format. Readers
''' must convert them before comparing or summing.
''' </summary>
Public Class ServerStats
    Public ServerUtilization As String
    Public FileOpens As String
    Public FileCreates As String
    Public FileRenames As String
    Public FileDeletes As String
    Public DirectorySearches As String
    Public FileReads As String
    Public FileWrites As String
    Public FileBytesRead As String
    Public DiskReads As String
    Public DiskWrites As String
    Public DiskBytesRead As String
    Public DiskBytesWritten As String
    Public FatSectorsDirty As String
    Public FatSectorsWritten As String
    Public PacketsRecieved As String
    Public PacketsTransmitted As String
    Public BytesReceived As String
    Public BytesTransmitted As String
    Public PacketsRouted As String
    Public ServerRequests As String
    Public RecordLocks As String
    Public Transactions As String
End Class
