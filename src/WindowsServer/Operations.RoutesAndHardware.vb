' Reads routing, disk and memory data from a named server's root\cimv2 WMI namespace through
' late-bound COM objects, and can rename a volume there. Each enumerator copies WMI properties
' into entry objects held in a Collection keyed "0", "1", … in the order they were found. Callers
' get back either that Collection or a WinError filled from Err, so they must test the returned
' type before using it. The route table function calls Network_LookupInterface once per route to
' replace the interface index with an IP address.
Imports Microsoft.VisualBasic
Imports System
Imports System.Security
Imports System.Reflection
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports System.DirectoryServices

Partial Module Operations
#Region " Network "
    ''' <summary>
    ''' Uses On Error GoTo rather than Try. An error in the connect or query steps jumps straight to
    ''' ErrorHandler, and so does a normal run, by falling through.
    ''' </summary>
    Friend Function Network_IP4RouteTable(ByVal ServerName As String)
        Dim Count As Integer = 0
        Dim RouteTable As New Collection
        Dim ciItem As RouteTableEntry
        Dim objItem As Object
        Dim objRoutes As Object
        Dim objWMIService As Object
        On Error GoTo ErrorHandler
        objWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        objRoutes = objWMIService.ExecQuery("Select * from Win32_IP4RouteTable")
' This label is reached both after a jump and by falling through on success, so Err.Number = 0 is
' what tells the two apart. Error 13 is cleared, and execution carries on into the loop as if
' nothing had failed.
ErrorHandler:
        If Not Err.Number = 0 Then
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End If
        ' From here a failed property read skips only that one assignment. The entry is still
        ' added, so a route can come back with some fields left unset instead of an error.
        On Error Resume Next
        For Each objItem In objRoutes
            ciItem = New RouteTableEntry
            ciItem.RTE_Age = objItem.Age
            ciItem.RTE_Caption = objItem.Caption
            ciItem.RTE_Description = objItem.Description
            ciItem.RTE_Destination = objItem.Destination
            ciItem.RTE_Information = objItem.Information
            ciItem.RTE_InstallDate = objItem.InstallDate
            ' Opens a new WMI connection and query for every route. The value stored is whatever
            ' the lookup returns: an IP address string, Nothing, or a WinError object.
            ciItem.RTE_InterfaceIndex = Network_LookupInterface(ServerName, objItem.InterfaceIndex)
            ciItem.RTE_Mask = objItem.Mask
            ciItem.RTE_Metric1 = objItem.Metric1
            ciItem.RTE_Name = objItem.Name
            ciItem.RTE_NextHop = objItem.NextHop
            ciItem.RTE_Protocol = objItem.Protocol
            ciItem.RTE_Status = objItem.Status
            ciItem.RTE_Type = objItem.Type
            ' Collection keys must be unique, and the running counter guarantees it. The first
            ' route gets key "0", the second "1", and so on.
            RouteTable.Add(ciItem, CStr(Count))
            Count = Count + 1
        Next
        objItem = Nothing
        objWMIService = Nothing
        Return RouteTable
    End Function
    Friend Function Network_IP4PersistentRouteTable(ByVal ServerName As String)
        Try
            Dim Count As Integer = 0
            Dim RouteTable As New Collection
            Dim ciItem As PRouteTableEntry
            Dim objItem As Object
            Dim objRoutes As Object
            Dim objWMIService As Object
            objWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            ' 48 combines the WMI flags for return-immediately and forward-only, so the result set
            ' can be walked just once. A second For Each over objRoutes would not replay it.
            objRoutes = objWMIService.ExecQuery _
                ("Select * from Win32_IP4PersistedRouteTable", , 48)
            Try
                For Each objItem In objRoutes
                    ciItem = New PRouteTableEntry
                    ciItem.PRTE_Caption = objItem.Caption
                    ciItem.PRTE_Description = objItem.Description
                    ciItem.PRTE_Destination = objItem.Destination
                    ciItem.PRTE_InstallDate = objItem.InstallDate
                    ciItem.PRTE_Mask = objItem.Mask
                    ciItem.PRTE_Metric1 = objItem.Metric1
                    ciItem.PRTE_Name = objItem.Name
                    ciItem.PRTE_NextHop = objItem.NextHop
                    ciItem.PRTE_Status = objItem.Status
                    RouteTable.Add(ciItem, CStr(Count))
                    Count = Count + 1
                Next
            Catch
                ' Rethrows so that the outer Catch is the one place where errors become a
                ' WinError. Any route already added is discarded with the Collection.
                Throw
            End Try
            Return RouteTable
        Catch
            ' Inside a Catch, VB fills Err from the caught exception. For error 13 the function
            ' clears it and runs off the end, so the caller gets Nothing rather than a Collection
            ' or a WinError.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Returns the first IPAddress entry of the adapter configuration whose Index matches. No
    ''' match, or any error while enumerating, leaves the loop without a Return. The inner Catch
    ''' swallows those errors, so the result is then Nothing.
    ''' </summary>
    Friend Function Network_LookupInterface(ByVal ServerName As String, ByVal InterfaceIndex As Integer)
        Try
            Dim objItem As Object
            Dim objAdapters As Object
            Dim objWMIService As Object
            objWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            objAdapters = objWMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE Index = '" & InterfaceIndex & "'")
            Try
                For Each objItem In objAdapters
                    ' Returns inside the first iteration, so only one adapter is ever read. An
                    ' adapter whose IPAddress is null makes this index fail, and the inner Catch
                    ' turns that into a Nothing result.
                    Return objItem.IPAddress(0)
                Next
            Catch
            End Try
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End Try
    End Function

#End Region
#Region " Hardware "
    Friend Function Hardware_Volume_Enumerate(ByVal ServerName As String)
        Try
            Dim Volumes As New Collection
            Dim ComponentCount As Integer = 0
            Dim Disks As Object
            Dim objItem As Object
            Dim ciItem As LogicalDiskInfo
            Dim objWMIService As Object
            objWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            Disks = objWMIService.ExecQuery("Select * from Win32_LogicalDisk")
            Try
                For Each objItem In Disks
                    ' Keeps only drives of type 3 and skips every other type. Because
                    ' ComponentCount rises only for kept drives, the keys stay contiguous.
                    ' Example: C: (3), D: (5), E: (3) give "0" for C: and "1" for E:.
                    If objItem.DriveType = 3 Then
                        ciItem = New LogicalDiskInfo
                        ciItem.LDI_Compressed = objItem.Compressed
                        ciItem.LDI_Description = objItem.Description
                        ciItem.LDI_DeviceID = objItem.DeviceID
                        ciItem.LDI_DriveType = objItem.DriveType
                        ciItem.LDI_FileSystem = objItem.FileSystem
                        ciItem.LDI_FreeSpace = objItem.FreeSpace
                        ' Only MediaType 12 is translated. Any other value leaves LDI_MediaType at
                        ' its default, not at the raw number.
                        If objItem.MediaType = 12 Then ciItem.LDI_MediaType = "Fixed hard disk"
                        ciItem.LDI_Name = objItem.Name
                        ciItem.LDI_QuotasDisabled = objItem.QuotasDisabled
                        ciItem.LDI_QuotasRebuilding = objItem.QuotasRebuilding
                        ciItem.LDI_Size = objItem.Size
                        ciItem.LDI_VolumeDirty = objItem.VolumeDirty
                        ciItem.LDI_VolumeName = objItem.VolumeName
                        ciItem.LDI_VolumeSerialNumber = objItem.VolumeSerialNumber
                        Volumes.Add(ciItem, CStr(ComponentCount))
                        ComponentCount = ComponentCount + 1
                    End If
                Next
            Catch
                ' As in the persisted route enumerator, a mid-loop failure throws away the volumes
                ' already collected and becomes a WinError in the outer Catch.
                Throw
            End Try
            Return Volumes
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing after a write and after no match; a failed write comes back as a WinError.
    ''' </summary>
    Friend Function Hardware_Volume_ChangeName(ByVal ServerName As String, ByVal DeviceID As String, ByVal VolumeName As String)
        Try
            Dim Disks As Object
            Dim objItem As Object
            Dim objWMIService As Object
            ' Asks for impersonation in the moniker because this function writes back to WMI with
            ' Put_. The enumerators only read and connect without it.
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            ' Backslashes are doubled before quotes are escaped. Reversing the order would double
            ' the backslash just added in front of each quote. Example: a'b becomes a\'b, and C:\
            ' becomes C:\\.
            Disks = objWMIService.ExecQuery("Select * from Win32_LogicalDisk where DeviceID = '" & Replace(Replace(DeviceID, "\", "\\"), "'", "\'") & "'")
            Try
                For Each objItem In Disks
                    ' Setting VolumeName changes only the local copy of the WMI object. Put_ is
                    ' what sends the change to the server. Every disk that matches the DeviceID is
                    ' renamed.
                    objItem.VolumeName = VolumeName
                    objItem.Put_()
                Next
            Catch
                ' A failure in Put_ is rethrown to the outer Catch. There error 13 gives Nothing,
                ' which looks the same as success; every other error gives a WinError.
                Throw
            End Try
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End Try
    End Function
    Friend Function Hardware_Memory_Enumerate(ByVal ServerName As String)
        Try
            Dim Count As Integer = 0
            Dim MemoryArrays As New Collection
            Dim ciItem As MemoryInfo
            Dim objItem As Object
            Dim objArrays As Object
            Dim ErrorCorrection As Object
            Dim PropVal As Object
            Dim objWMIService As Object
            objWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            objArrays = objWMIService.ExecQuery("Select * from Win32_PhysicalMemoryArray")
            Try
                For Each objItem In objArrays
                    ciItem = New MemoryInfo
                    PropVal = objItem.Location
                    ' Codes 0–14 map to fixed labels. Any other value is reported as "Unknown",
                    ' the same label as code 2, so the two cannot be told apart afterward.
                    Select Case PropVal
                        Case 0
                            ciItem.MI_Location = "Reserved"
                        Case 1
                            ciItem.MI_Location = "Other"
                        Case 2
                            ciItem.MI_Location = "Unknown"
                        Case 3
                            ciItem.MI_Location = "System(board Or motherboard)"
                        Case 4
                            ciItem.MI_Location = "ISA add-on card"
                        Case 5
                            ciItem.MI_Location = "EISA add-on card"
                        Case 6
                            ciItem.MI_Location = "PCI add-on card"
                        Case 7
                            ciItem.MI_Location = "MCA add-on card"
                        Case 8
                            ciItem.MI_Location = "PCMCIA add-on card"
                        Case 9
                            ciItem.MI_Location = "Proprietary add-on card"
                        Case 10
                            ciItem.MI_Location = "NuBus"
                        Case 11
                            ciItem.MI_Location = "PC-98/C20 add-on card"
                        Case 12
                            ciItem.MI_Location = "PC-98/C24 add-on card"
                        Case 13
                            ciItem.MI_Location = "PC-98/E add-on card"
                        Case 14
                            ciItem.MI_Location = "PC-98/Local bus add-on card"
                        Case Else
                            ciItem.MI_Location = "Unknown"
                    End Select
                    ' MaxCapacity, MemoryDevices and Use are copied as raw values, without the
                    ' text mapping used for Location.
                    ciItem.MI_MaxCapacity = objItem.MaxCapacity
                    ciItem.MI_MemoryDevices = objItem.MemoryDevices
                    ErrorCorrection = objItem.MemoryErrorCorrection
                    ' Unlike Location, this Select has no Case Else. A value above 7 leaves
                    ' MI_MemoryErrorCorrection unset rather than labelled.
                    Select Case ErrorCorrection
                        Case 0
                            ciItem.MI_MemoryErrorCorrection = "Reserved"
                        Case 1
                            ciItem.MI_MemoryErrorCorrection = "Other"
                        Case 2
                            ciItem.MI_MemoryErrorCorrection = "Unknown"
                        Case 3
                            ciItem.MI_MemoryErrorCorrection = "None"
                        Case 4
                            ciItem.MI_MemoryErrorCorrection = "Parity"
                        Case 5
                            ciItem.MI_MemoryErrorCorrection = "Single-bit ECC"
                        Case 6
                            ciItem.MI_MemoryErrorCorrection = "Multi-bit ECC"
                        Case 7
                            ciItem.MI_MemoryErrorCorrection = "CRC"
                    End Select
                    ciItem.MI_Use = objItem.Use
                    MemoryArrays.Add(ciItem, CStr(Count))
                    Count = Count + 1
                Next
            Catch
            End Try
            Return MemoryArrays
        Catch
            ' Reached only when the connect or query step fails. Error 13 falls off the end and
            ' returns Nothing; anything else becomes a WinError.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim aError As New WinError
                    aError.Description = Err.Description
                    aError.Number = Err.Number
                    aError.Source = Err.Source
                    Return aError
            End Select
        End Try
    End Function
#End Region

End Module
