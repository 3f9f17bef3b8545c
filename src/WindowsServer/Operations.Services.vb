' Remote administration helpers that act on a named server through late-bound COM: the WinNT
' directory provider for print queues, and WMI's root\cimv2 namespace for services and processes.
' Each function connects with GetObject, runs a lookup or query, then acts on or copies from every
' matching object. Results come back as Object: a Collection of NTService or NTProcess records, a
' service state, or Nothing when an action completes. Any error other than a type mismatch (13)
' becomes a WinError with the description, number and source, so callers must check the returned
' type. A type mismatch is cleared instead, which in most of these functions leaves Nothing as the
' result.
Imports System.DirectoryServices


Partial Module Operations

#Region " Service Pack Operations "

#Region " Printer Operations "

    ''' <summary>
    ''' Binds to the server through the WinNT provider, fetches the print queue by name and removes
    ''' the job with the given ID from its PrintJobs collection. Reaching Exit Function returns
    ''' Nothing, so Nothing means the removal completed or a type mismatch was cleared.
    ''' </summary>
    Friend Function Printer_CancelJob( _
       ByVal ServerName As String, _
       ByVal PrinterName As String, _
       ByVal JobID As String _
    ) As Object

        On Error GoTo ErrorHandler

        Dim oPrinter As Object
        Dim oPrinterJob As Object

        oPrinter = GetObject("WinNT://" & ServerName)
        oPrinter.Filter = "PrintQueue"
        oPrinterJob = oPrinter.GetObject("printQueue", PrinterName)
        oPrinterJob.PrintJobs.Remove(JobID)


        Exit Function

' Error 13 (type mismatch) is cleared and the function ends with Nothing, the same result as
' success; any other error is copied into a WinError and returned.
ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function

#End Region

#Region " Service Operations "

    ''' <summary>
    ''' Reads every Win32_Service instance on the server and copies its properties into a new
    ''' NTService each, gathering them in a Collection. Unlike the other service functions, its
    ''' moniker sets no impersonationLevel.
    ''' </summary>
    Friend Function Service_Enumerate( _
      ByVal ServerName As String _
        ) As Object

        Dim svc As WindowsServer.NTService
        Dim collSvc As New Collection
        Dim nIterator As Integer = 0

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        On Error GoTo ErrorHandler
        ' connect
        oWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Service")


' No GoTo is needed to reach this label: after a successful query, control falls into it with
' Err.Number zero, and the If lets that path through. A cleared type mismatch also continues into
' the enumeration below, while any other error returns a WinError.
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 ' type mismatch

                    Err.Clear()

                Case Else

                    ' return error object
                    Dim oWinError As New WinError
                    With oWinError
                        .Description = Err.Description
                        .Number = Err.Number
                        .Source = Err.Source
                    End With
                    Return oWinError

            End Select
        End If

        ' From here on, a property that fails to read skips only its own assignment and leaves
        ' that field at its NTService default, so one bad value does not drop the whole service.
        On Error Resume Next

        ' gather information
        For Each oWMIItem In oWMICollection
            svc = New NTService

            With svc
                .NTS_AcceptPause = oWMIItem.AcceptPause
                .NTS_AcceptStop = oWMIItem.AcceptStop
                .NTS_Caption = oWMIItem.Caption
                .NTS_CheckPoint = oWMIItem.CheckPoint
                .NTS_CreationClassName = oWMIItem.CreationClassName
                .NTS_Description = oWMIItem.Description
                .NTS_DesktopInteract = oWMIItem.DesktopInteract
                .NTS_DisplayName = oWMIItem.DisplayName
                .NTS_ErrorControl = oWMIItem.ErrorControl
                .NTS_ExitCode = oWMIItem.ExitCode
                .NTS_Name = oWMIItem.Name
                .NTS_PathName = oWMIItem.PathName
                .NTS_ProcessId = oWMIItem.ProcessId
                .NTS_ServiceSpecificExitCode = oWMIItem.ServiceSpecificExitCode
                .NTS_ServiceType = oWMIItem.ServiceType
                .NTS_Started = oWMIItem.Started
                .NTS_StartMode = oWMIItem.StartMode
                .NTS_StartName = oWMIItem.StartName
                .NTS_State = oWMIItem.State
                .NTS_Status = oWMIItem.Status
                .NTS_SystemCreationClassName = oWMIItem.SystemCreationClassName
                .NTS_SystemName = oWMIItem.SystemName
                .NTS_TagId = oWMIItem.TagId
                .NTS_WaitHint = oWMIItem.WaitHint
            End With

            ' The key is the string form of a counter that starts at 0, so keys run "0", "1", and
            ' so on, while the Collection's positional index starts at 1. The first service is
            ' therefore collSvc("0") or collSvc(1).
            collSvc.Add(svc, nIterator)
            nIterator = nIterator + 1
        Next

        Return collSvc


    End Function
    ''' <summary>
    ''' Finds the service whose Name matches and calls StartService on each match, returning Nothing
    ''' when done. The name is escaped for the WQL string literal by doubling backslashes first and
    ''' then prefixing single quotes, so the backslash added for a quote is not doubled again: a\b'c
    ''' becomes a\\b\'c.
    ''' </summary>
    Friend Function Service_Start( _
      ByVal ServerName As String, _
      ByVal ServiceName As String _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        ' connect
        oWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Service where Name='" & Replace(Replace(ServiceName, "\", "\\"), "'", "\'") & "'")

        ' Errors inside the loop are ignored under Resume Next, so only connection and query
        ' errors reach the handler.
        On Error Resume Next

        ' start the service
        For Each oWMIItem In oWMICollection
            oWMIItem.StartService()
        Next

        Exit Function

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function
    ''' <summary>
    ''' Uses the same connection, escaped name lookup and error handling as Service_Start, but calls
    ''' StopService on each match.
    ''' </summary>
    Friend Function Service_Stop( _
      ByVal ServerName As String, _
      ByVal ServiceName As String _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        ' connect
        oWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Service where Name='" & Replace(Replace(ServiceName, "\", "\\"), "'", "\'") & "'")

        On Error Resume Next

        ' stop the service
        For Each oWMIItem In oWMICollection
            oWMIItem.StopService()
        Next

        Exit Function

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function
    ''' <summary>
    ''' Returns the State of the first matching service as WMI reports it and leaves at once. If no
    ''' service matches, the loop never runs and Exit Function returns Nothing. A cleared type
    ''' mismatch gives the same Nothing.
    ''' </summary>
    Friend Function Service_Status( _
      ByVal ServerName As String, _
      ByVal ServiceName As String _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        ' connect
        oWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Service where Name='" & Replace(Replace(ServiceName, "\", "\\"), "'", "\'") & "'")

        On Error Resume Next

        ' return the service status
        For Each oWMIItem In oWMICollection
            Return oWMIItem.State
        Next

        Exit Function

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function
    ''' <summary>
    ''' Sets a new logon password on the matching service. A service whose StartName is LocalSystem
    ''' is left unchanged, and the function then returns Nothing, as it does after a successful
    ''' change.
    ''' </summary>
    Friend Function Service_ChangePassword( _
      ByVal ServerName As String, _
      ByVal ServiceName As String, _
      ByVal Password As String _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object
        Dim Result As Object

        ' connect
        oWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Service where Name='" & Replace(Replace(ServiceName, "\", "\\"), "'", "\'") & "'")

        ' Resume Next is active while StartName is read. The GoTo inside the branch switches the
        ' handler back on only for the Change call and the check of its return code.
        On Error Resume Next

        ' change the password of services that do not run as LocalSystem
        For Each oWMIItem In oWMICollection
            If oWMIItem.StartName <> "LocalSystem" Then
                ' The eighth argument of Win32_Service.Change is StartPassword; the omitted
                ' arguments leave the other settings as they are. An error it raises goes to the
                ' handler, and a nonzero return code is a failure; both come back as a WinError.
                On Error GoTo ErrorHandler
                Result = oWMIItem.Change(, , , , , , , Password)
                If Result <> 0 Then Return WMIMethodError("Win32_Service.Change", Result)
            End If
        Next

        Exit Function

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function

#End Region

#Region " Process Operations "

    ''' <summary>
    ''' Copies selected properties of every Win32_Process into NTProcess records, keyed like
    ''' Service_Enumerate: the string of a 0-based counter. Return collProc leaves before the label,
    ''' so the handler runs only when the connection or the query fails.
    ''' </summary>
    Friend Function Process_Enumerate( _
      ByVal ServerName As String _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        Dim proc As WindowsServer.NTProcess
        Dim collProc As New Collection
        Dim nIterator As Integer = 0


        ' connect
        oWMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Process")

        ' A property that fails to read skips only its own assignment, so that process is still
        ' added with the field left at its default.
        On Error Resume Next

        ' gather information
        For Each oWMIItem In oWMICollection
            proc = New NTProcess

            With proc
                .NTP_Caption = oWMIItem.Caption
                .NTP_Description = oWMIItem.Description
                .NTP_Handle = oWMIItem.Handle
                .NTP_Name = oWMIItem.Name
                .NTP_PageFaults = oWMIItem.PageFaults
                .NTP_PageFileUsage = oWMIItem.PageFileUsage
                .NTP_Priority = oWMIItem.Priority
                .NTP_ProcessId = oWMIItem.ProcessId
            End With

            collProc.Add(proc, nIterator)
            nIterator = nIterator + 1
        Next

        Return collProc

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If
    End Function
    ''' <summary>
    ''' Sets the priority class of the process with the given ID. Priority is an index from 0 to 4,
    ''' running from high down to idle, and each index maps to a Windows priority-class value passed
    ''' to SetPriority. The default, 1, gives above normal (32768). Any other index matches no Case,
    ''' so nothing changes, and the function still returns Nothing.
    ''' </summary>
    Friend Function Process_ChangePriority( _
      ByVal ServerName As String, _
      ByVal Process As Integer, _
      Optional ByVal Priority As Integer = 1 _
        ) As Object

        On Error GoTo ErrorHandler

        Dim oWMIService As Object
        Dim oWMICollection As Object
        Dim oWMIItem As Object

        ' connect
        oWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        ' query data
        oWMICollection = oWMIService.ExecQuery("Select * from Win32_Process Where ProcessId = '" & Process & "'")

        ' A running process's ID is unique, so the query yields at most one process. An ID that no
        ' longer exists gives an empty collection, and the function returns Nothing without
        ' changing anything.
        On Error Resume Next

        ' enumerate return collection
        For Each oWMIItem In oWMICollection
            ' set priority
            Select Case Priority
                Case 0

                    ' high
                    oWMIItem.SetPriority(128)

                Case 1

                    ' above normal
                    oWMIItem.SetPriority(32768)

                Case 2

                    ' normal
                    oWMIItem.SetPriority(32)

                Case 3

                    ' below normal
                    oWMIItem.SetPriority(16384)

                Case 4

                    ' idle
                    oWMIItem.SetPriority(64)

            End Select
        Next

        Exit Function

ErrorHandler:

        ' skip
        If (Err.Number = 13) Then
            Err.Clear()
        Else
            ' return error object
            Dim oWinError As New WinError
            With oWinError
                .Description = Err.Description
                .Number = Err.Number
                .Source = Err.Source
            End With
            Return oWinError
        End If

    End Function

#End Region

#End Region

End Module
