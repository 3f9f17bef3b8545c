' Runs remote Windows administration tasks over WMI and a helper executable: starting and ending
' processes, running a command through iAdminCMD.exe, listing network adapters and their IP
' settings, and switching an adapter between DHCP and static addressing. Each WMI function
' connects to ServerName's root\cimv2 namespace, queries the class it needs, and reads properties
' or calls methods on the returned objects through late binding. Results come back as Object:
' Nothing for success, a Collection of records from the listing functions, a String from
' Command_Operate, or a WinError built from Err or from WMIMethodError for a failing WMI return
' code. Adapters are identified by their WMI Index, which Network_IPConfiguration reports as
' NAIC_ID and the DHCP and static functions take as DeviceID.
Partial Module Operations
#Region "Process Opperations"

    ''' <summary>
    ''' Starts a command line on the remote server through Win32_Process.Create. Returns Nothing
    ''' when WMI reports 0, otherwise a WinError from WMIMethodError carrying the return code. The
    ''' new process id is written into Handle but is not returned.
    ''' </summary>
    Friend Function Process_Create(ByVal ServerName As String, ByVal Process As String) As Object
        Dim ReturnCode As Integer
        Dim Handle As Integer
        Dim ProcessClass As Object
        Dim [Error] As WinError
        '==Pick up any errors.

        Try
            ' The moniker asks WMI to impersonate the caller on the remote machine and binds
            ' directly to the Win32_Process class, whose static Create method is called next.
            ProcessClass = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + ServerName + "\root\cimv2:Win32_Process")
            ' Create's working directory and startup settings arguments are left empty, so only
            ' the command line and the output process id are passed.
            ReturnCode = ProcessClass.Create(Process, , , Handle)
            If ReturnCode = 0 Then
                Exit Function
            End If
            Return WMIMethodError("Win32_Process.Create", ReturnCode)
        Catch ex As Exception
            '==Pick up any errors.
            Select Case Err.Number
                ' Error 13 (type mismatch) is cleared rather than reported, so the function falls
                ' through and returns Nothing, the same as success.
                Case 13
                    Err.Clear()
                Case Else
                    '==Report error to the calling function.
                    [Error] = New WinError
                    ' Copies the VB Err state, which the Catch block fills from the exception,
                    ' into a WinError so callers receive an object instead of an exception.
                    [Error].Description = Err.Description
                    [Error].Number = Err.Number
                    [Error].Source = Err.Source
                    Process_Create = [Error]
                    Exit Function
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Finds processes whose ProcessId equals Process and calls Terminate on each. Process is
    ''' converted with CStr and quoted in the WQL text, so 4120 becomes ProcessId = '4120'.
    ''' </summary>
    Friend Function Process_Terminate(ByVal ServerName As String, ByVal Process As Integer) As Object
        Dim Result As Object
        Dim WMIService As Object
        Dim Query As Object
        Dim [Error] As WinError
        '==Pick up any errors.

        Try
            WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" + ServerName + "\root\cimv2")
            Query = WMIService.ExecQuery("Select * from Win32_Process Where ProcessId = '" & CStr(Process) + "'")
            Try
                ' Exceptions raised while enumerating or terminating are caught by the inner
                ' handler and dropped, so only failures in connecting or querying reach the outer
                ' handler. The Terminate return code is not examined, and the function returns
                ' Nothing either way.
                For Each Result In Query
                    Result.Terminate()
                Next
            Catch exLoop As Exception
            End Try
        Catch ex As Exception
            '==Pick up any errors.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    '==Report error to the calling function.
                    [Error] = New WinError
                    [Error].Description = Err.Description
                    [Error].Number = Err.Number
                    [Error].Source = Err.Source
                    Process_Terminate = [Error]
                    Exit Function
            End Select
        End Try
    End Function
#End Region
#Region "Command Operations"

    ''' <summary>
    ''' Runs iAdminCMD.exe from the application's MMP\WindowsServer folder and returns the tool's
    ''' trimmed standard output as a String. For example, ServerName "web01" and Command "ipconfig"
    ''' give the argument string "\\web01 ipconfig".
    ''' </summary>
    Friend Function Command_Operate(ByVal ServerName As String, ByVal Command As String) As Object
        Dim Shell As Process
        Dim CmdLine As ProcessStartInfo
        Dim results As String
        Shell = New Process
        CmdLine = New ProcessStartInfo(Application.StartupPath & "\MMP\WindowsServer\iAdminCMD.exe")
        CmdLine.Arguments = "\\" & ServerName & " " & Command
        CmdLine.CreateNoWindow = True
        ' UseShellExecute must be False for RedirectStandardOutput to take effect.
        CmdLine.UseShellExecute = False
        CmdLine.RedirectStandardOutput = True
        Shell.StartInfo = CmdLine
        Shell.Start()
        ' Output is read to the end before WaitForExit, so the child cannot block on a full output
        ' pipe while this thread waits for it to exit.
        results = Shell.StandardOutput.ReadToEnd
        Shell.WaitForExit()
        Shell.Close()
        ' Only standard output is captured, and Trim removes leading and trailing spaces.
        Command_Operate = Trim(results)
    End Function
#End Region
#Region "Network Operations"

    ''' <summary>
    ''' Returns a Collection of NetAdapterConfig records, one per Win32_NetworkAdapter whose
    ''' AdapterTypeId is in the accepted set, or a WinError if connecting or querying fails.
    ''' </summary>
    Friend Function Network_AdapterConfiguration(ByVal ServerName As String) As Object
        Dim Adapter As Object
        Dim Counter As Integer
        Dim Device As NetAdapterConfig
        Dim WMIService As Object
        Dim Interfaces As New Collection
        Dim Query As Object
        Dim [Error] As WinError
        Counter = 0
        '==Pick up any errors.

        On Error GoTo Network_AdapterConfigurationError
        ' Unlike the process functions, this moniker sets no impersonation level, so WMI's default
        ' applies.
        WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        Query = WMIService.ExecQuery("Select * from Win32_NetworkAdapter")
        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case 0
                '==Do Nothing, this indicates success
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_AdapterConfiguration = [Error]
                Exit Function
        End Select
        ' From here on, an error while reading an adapter property is skipped. The affected field
        ' keeps its default value and the adapter is still added.
        On Error Resume Next
        For Each Adapter In Query
            ' Adapters with any other AdapterTypeId are left out of the result.
            If Adapter.AdapterTypeId = 0 Or Adapter.AdapterTypeId = 1 Or Adapter.AdapterTypeId = 2 Or Adapter.AdapterTypeId = 8 Or Adapter.AdapterTypeId = 9 Then
                Device = New NetAdapterConfig
                Device.NAC_AdapterType = Adapter.AdapterType
                Device.NAC_Description = Adapter.Description
                Device.NAC_DeviceID = Adapter.DeviceID
                Device.NAC_MACAddress = Adapter.MACAddress
                Device.NAC_Manufacturer = Adapter.Manufacturer
                Device.NAC_Name = Adapter.Name
                Device.NAC_ServiceName = Adapter.ServiceName
                Device.NAC_ConfigManagerErrorCode = Adapter.ConfigManagerErrorCode
                ' Keys are the string form of Counter, which counts only accepted adapters, so
                ' keys run "0", "1", "2" with no gaps. For example, the third accepted adapter
                ' gets key "2" however many adapters were skipped before it.
                Interfaces.Add(Device, CStr(Counter), Nothing, Nothing)
                Counter = Counter + 1
            End If
        Next
        Network_AdapterConfiguration = Interfaces
        Exit Function
' Reached only from errors raised before On Error Resume Next takes over, that is, while
' connecting or running the query.
Network_AdapterConfigurationError:

        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_AdapterConfiguration = [Error]
                Exit Function
        End Select
    End Function
    ''' <summary>
    ''' Returns a Collection of NetAdapterIPConfig records, one for each IP-enabled
    ''' Win32_NetworkAdapterConfiguration, keyed "0", "1" and onward in query order. Returns a
    ''' WinError if connecting or querying fails.
    ''' </summary>
    Friend Function Network_IPConfiguration(ByVal ServerName As String) As Object
        Dim Adapter As Object
        Dim Counter As Integer = 0
        Dim Device As NetAdapterIPConfig
        Dim Interfaces As New Collection
        Dim WMIService As Object
        Dim Query As Object
        Dim [Error] As WinError
        '==Pick up any errors.

        On Error GoTo Network_IPConfigurationError
        WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        Query = WMIService.ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case 0
                '==Do Nothing, this indicates success
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_IPConfiguration = [Error]
                Exit Function
        End Select
        On Error Resume Next
        For Each Adapter In Query
            Device = New NetAdapterIPConfig
            Device.NAIC_Description = Adapter.Description
            Device.NAIC_MACAddress = Adapter.MACAddress
            Device.NAIC_DNSHostName = Adapter.DNSHostName
            ' Multi-valued properties keep only their first element. When such a property is null,
            ' indexing it raises an error, Resume Next skips the assignment, and the field stays
            ' at its default.
            Device.NAIC_IPAddress = Adapter.IPAddress(0)
            Device.NAIC_IPSubnet = Adapter.IPSubnet(0)
            Device.NAIC_DefaultIPGateway = Adapter.DefaultIPGateway(0)
            Device.NAIC_DNSServerSearchOrder = Adapter.DNSServerSearchOrder(0)
            Device.NAIC_DNSDomain = Adapter.DNSDomain
            Device.NAIC_DNSDomainSuffixSearchOrder = Adapter.DNSDomainSuffixSearchOrder(0)
            Device.NAIC_DHCPEnabled = Adapter.DHCPEnabled
            Device.NAIC_DHCPServer = Adapter.DHCPServer
            ' Lease times arrive as WMI datetime strings and are converted by WMIDateStringToDate.
            Device.NAIC_DHCPLeaseObtained = WMIDateStringToDate(Adapter.DHCPLeaseObtained)
            Device.NAIC_DHCPLeaseExpires = WMIDateStringToDate(Adapter.DHCPLeaseExpires)
            Device.NAIC_WINSPrimaryServer = Adapter.WINSPrimaryServer
            Device.NAIC_WINSSecondaryServer = Adapter.WINSSecondaryServer
            ' Index is the value that Network_EnableDHCP, Network_RenewDHCP and
            ' Network_EnableStatic compare with their DeviceID argument.
            Device.NAIC_ID = Adapter.Index
            Interfaces.Add(Device, CStr(Counter), Nothing, Nothing)
            Counter = Counter + 1
        Next
        Network_IPConfiguration = Interfaces
        Exit Function
Network_IPConfigurationError:

        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_IPConfiguration = [Error]
                Exit Function
        End Select
    End Function
    ''' <summary>
    ''' Calls EnableDHCP on the IP-enabled adapter whose Index equals DeviceID. Returns Nothing on
    ''' success or when no adapter matches, and a WinError when the return code is above 1.
    ''' </summary>
    Friend Function Network_EnableDHCP(ByVal ServerName As String, ByVal DeviceID As Integer) As Object
        Dim WMIService As Object
        Dim Query As Object
        Dim Results As Object
        Dim Result As Object
        Dim [Error] As WinError

        '==Pick up any errors.
        On Error GoTo Network_EnableDHCPError
        WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
        Query = WMIService.ExecQuery("Select * from Win32_NetworkAdapterConfiguration where IPEnabled=TRUE")
        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case 0
                '==Do Nothing, this indicates success
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_EnableDHCP = [Error]
                Exit Function
        End Select
        On Error Resume Next
        ' Every IP-enabled adapter is visited. Resume Next is still active, so an error inside the
        ' loop continues with the next statement instead of reaching the handler.
        For Each Result In Query
            Dim Index As Object
            Index = Result.Index
            If Index = DeviceID Then
                Results = Result.EnableDHCP
                ' 0 is success and 1 success with a reboot required; any other code is a failure.
                If Results <= 1 Then
                Else
                    ' For example, a return code of 1 is accepted, while a code of 2 or more ends
                    ' the loop and returns a WinError naming the method.
                    Return WMIMethodError("Win32_NetworkAdapterConfiguration.EnableDHCP", Results)
                End If
            End If
        Next
        Exit Function
Network_EnableDHCPError:

        '==Pick up any errors.
        Select Case Err.Number
            Case 13
                Err.Clear()
            Case Else
                '==Report error to the calling function.
                [Error] = New WinError
                [Error].Description = Err.Description
                [Error].Number = Err.Number
                [Error].Source = Err.Source
                Network_EnableDHCP = [Error]
                Exit Function
        End Select
    End Function
    ''' <summary>
    ''' Calls RenewDHCPLease on the DHCP-enabled adapter whose Index equals DeviceID. An adapter
    ''' with static addressing is not in the query, so asking for it returns Nothing.
    ''' </summary>
    Friend Function Network_RenewDHCP(ByVal ServerName As String, ByVal DeviceID As Integer) As Object
        Dim WMIService As Object
        Dim Query As Object
        Dim Results As Object
        Dim Result As Object
        Dim [Error] As WinError
        '==Pick up any errors.

        Try
            WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            Query = WMIService.ExecQuery("Select * from Win32_NetworkAdapterConfiguration where DHCPEnabled = True")
            ' A failed renewal, raised or returned, comes back as a WinError.
            Try
                For Each Result In Query
                    If Result.Index = DeviceID Then
                        Results = Result.RenewDHCPLease
                        If Results <= 1 Then
                        Else
                            Return WMIMethodError("Win32_NetworkAdapterConfiguration.RenewDHCPLease", Results)
                        End If
                    End If
                Next
            Catch exLoop As Exception
                ' Rethrowing hands loop exceptions to the outer Catch, which turns them into a
                ' WinError. Process_Terminate, by contrast, discards them.
                Throw
            End Try
        Catch ex As Exception
            '==Pick up any errors.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    '==Report error to the calling function.
                    [Error] = New WinError
                    [Error].Description = Err.Description
                    [Error].Number = Err.Number
                    [Error].Source = Err.Source
                    Network_RenewDHCP = [Error]
                    Exit Function
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Gives the IP-enabled adapter with Index DeviceID a single static address, subnet mask and
    ''' default gateway. GatewayMetric defaults to 1.
    ''' </summary>
    Friend Function Network_EnableStatic(ByVal ServerName As String, ByVal IPAddress As String, ByVal SubnetMask As String, ByVal Gateway As String, ByVal DeviceID As Integer, Optional ByVal GatewayMetric As Integer = 1) As Object
        Dim Query As Object
        Dim WMIService As Object
        Dim Result As Object
        Dim Results As Object
        Dim GatewayResults As Object
        Dim [Error] As WinError
        '==Pick up any errors.

        Try
            WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            Query = WMIService.ExecQuery("Select * from Win32_NetworkAdapterConfiguration where IPEnabled=TRUE")
            Try
                For Each Result In Query
                    If Result.Index = DeviceID Then
                        ' A failure of either call, raised or returned, comes back as a WinError.
                        Results = Result.EnableStatic(New String() {IPAddress}, New String() {SubnetMask})
                        GatewayResults = Result.SetGateways(New String() {Gateway}, New Integer() {GatewayMetric})
                        ' Both calls have already run at this point, so the gateway is set even
                        ' when EnableStatic failed. An EnableStatic failure is reported first and
                        ' hides the SetGateways code. For example, EnableStatic 0 with SetGateways
                        ' 1 returns Nothing, while EnableStatic above 1 returns the EnableStatic
                        ' error whatever SetGateways returned.
                        If Results <= 1 Then
                        Else
                            Return WMIMethodError("Win32_NetworkAdapterConfiguration.EnableStatic", Results)
                        End If
                        If GatewayResults > 1 Then Return WMIMethodError("Win32_NetworkAdapterConfiguration.SetGateways", GatewayResults)
                    End If
                Next
            Catch exLoop As Exception
                Throw
            End Try
        Catch ex As Exception
            '==Pick up any errors.
            Select Case Err.Number
                ' As in the other functions, a type mismatch is cleared and the function returns
                ' Nothing.
                Case 13
                    Err.Clear()
                Case Else
                    '==Report error to the calling function.
                    [Error] = New WinError
                    [Error].Description = Err.Description
                    [Error].Number = Err.Number
                    [Error].Source = Err.Source
                    Network_EnableStatic = [Error]
                    Exit Function
            End Select
        End Try
    End Function
#End Region

End Module
