' Reads Windows configuration from a named machine over WMI, and can also change its startup
' delay. Each function connects late-bound to root\cimv2 on ServerName, runs one WQL query and
' copies properties from each returned instance into the module's own types. Results come back as
' Object: one value, one filled object, or a Collection with one item per instance. If connecting
' or querying fails, the function instead returns a WinError built from Err, so callers must check
' the returned type. Calls share no state; each one opens its own connection.
Imports System.Security.Cryptography

Partial Module Operations
#Region "Server Settings"
    ''' <summary>
    ''' Any NewValue at or below -1 reads the delay, and zero or more writes it. With NewValue = 30,
    ''' the first Win32_ComputerSystem instance gets SystemStartupDelay = 30, Put_ commits it, and
    ''' 30 is returned. Only the first instance is handled. If the query yields none, the function
    ''' returns Nothing.
    ''' </summary>
    Friend Function ServerConfig_ServerStartupDelay(ByVal ServerName As String, Optional ByVal NewValue As Integer = -1) As Object ' -1 = Read Option
        Dim WMIService, WMI As Object

        On Error GoTo ErrorHandler
        ' ServerName is pasted between the leading backslashes, so it must be a bare machine name.
        ' A failure here, such as an unreachable host or access denied, jumps to ErrorHandler.
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("SELECT * FROM Win32_ComputerSystem")
' Reached in two ways: by falling through after a successful query, when Err.Number is 0 and
' nothing happens, or by a jump on failure. Error 13 (type mismatch) is cleared and execution
' carries on into the loop. Any other error becomes a WinError.
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        ' From here on, a failing property read does not stop the loop; a failing write or Put_
        ' goes back to the handler above and comes back as a WinError.
        On Error Resume Next
        For Each obj In WMI
            ' The read returns right away, so later instances are never read.
            If NewValue <= -1 Then 'Read
                ServerConfig_ServerStartupDelay = obj.SystemStartupDelay
                Exit Function
            ElseIf NewValue >= 0 Then 'Set
                ' The handler is armed again so that a failed assignment or commit comes back to
                ' the caller as a WinError instead of being skipped silently.
                On Error GoTo ErrorHandler
                obj.SystemStartupDelay = NewValue
                ' Setting the property changes only the local WMI object. Put_ writes it back to
                ' the machine, and without it the new delay would never take effect.
                obj.Put_()
                ServerConfig_ServerStartupDelay = NewValue
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Builds a Collection of ServerStartupCommand, one per Win32_StartupCommand instance. If there
    ''' are no instances, the Collection is empty, not Nothing.
    ''' </summary>
    Friend Function ServerConfig_ServerStartupCommands(ByVal ServerName As String) As Object
        Dim WMI, WMIService As Object
        Dim ServerStartupCommands As New Collection
        Dim objCount As Integer = 0
        Dim ssc As ServerStartupCommand
        On Error GoTo ErrorHandler
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_StartupCommand")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        ' With Resume Next, a property that fails to read leaves that field at its default, and
        ' the item is still added.
        On Error Resume Next
        For Each obj In WMI
            ssc = New ServerStartupCommand
            ssc.SSC_Command = obj.Command
            ssc.SSC_Description = obj.Description
            ssc.SSC_Location = obj.Location
            ssc.SSC_Name = obj.Name
            ssc.SSC_SettingID = obj.SettingID
            ssc.SSC_User = obj.User
            ' The integer counter becomes a string key, so items get the keys "0", "1", "2" and so
            ' on, in enumeration order. Keys stay unique because the counter only increases.
            ServerStartupCommands.Add(ssc, objCount)
            objCount += 1
        Next
        Return ServerStartupCommands
    End Function
    ''' <summary>
    ''' Returns a single ServerStartupOption, not a Collection.
    ''' </summary>
    Friend Function ServerConfig_ServerStartupOptions(ByVal ServerName As String) As Object
        Dim WMIService, WMI As Object
        Dim ServerStartupOptions As ServerStartupOption

        On Error GoTo ErrorHandler
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_ComputerSystem")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        On Error Resume Next
        For Each obj In WMI
            ' A new object is made on each pass, so with several instances the last one wins. With
            ' none, Nothing is returned.
            ServerStartupOptions = New ServerStartupOption
            ServerStartupOptions.SSO_AutoResetBootEnabled = obj.AutomaticResetBootOption
            ServerStartupOptions.SSO_AutoResetBootPossible = obj.AutomaticResetCapability
            ServerStartupOptions.SSO_BootupState = obj.BootupState
            ServerStartupOptions.SSO_SystemStartupDelay = obj.SystemStartupDelay
        Next
        Return ServerStartupOptions
    End Function
    ''' <summary>
    ''' Boot settings go into a keyed Collection, as with startup commands.
    ''' </summary>
    Friend Function ServerConfig_BootConfiguration(ByVal ServerName As String) As Object
        Dim WMI, WMIService As Object
        Dim Boots As New Collection
        Dim Boot As BootConfiguration
        Dim objCount As Integer = 0
        On Error GoTo ErrorHandler
        ' Unlike the other functions, this moniker sets no impersonationLevel, so the connection
        ' uses WMI's default impersonation setting.
        WMIService = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_BootConfiguration")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        On Error Resume Next
        For Each obj In WMI
            Boot = New BootConfiguration
            Boot.BC_BootDirectory = obj.BootDirectory
            Boot.BC_ConfigurationPath = obj.ConfigurationPath
            Boot.BC_Description = obj.Description
            Boot.BC_LastDrive = obj.LastDrive
            Boot.BC_Name = obj.Name
            Boot.BC_ScratchDirectory = obj.ScratchDirectory
            Boot.BC_SettingID = obj.SettingID
            Boot.BC_TempDirectory = obj.TempDirectory
            ' The key comes from objCount, so the first boot configuration is stored under "0".
            Boots.Add(Boot, objCount)
            objCount += 1
        Next
        Return Boots
    End Function
    ''' <summary>
    ''' Win32_OSRecoveryConfiguration settings are copied into one RecoveryOptions object.
    ''' </summary>
    Friend Function ServerConfig_RecoveryOptions(ByVal ServerName As String) As Object
        Dim WMIService, WMI As Object
        Dim RecOptions As RecoveryOptions

        On Error GoTo ErrorHandler
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_OSRecoveryConfiguration")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        On Error Resume Next
        For Each obj In WMI
            ' Replaced on each pass, so the last instance's values are returned. With no
            ' instances, the result is Nothing.
            RecOptions = New RecoveryOptions
            RecOptions.RO_AutoReboot = obj.AutoReboot
            RecOptions.RO_DebugFilePath = obj.DebugFilePath
            RecOptions.RO_DebugInfoType = obj.DebugInfoType
            RecOptions.RO_KernelDumpOnly = obj.KernelDumpOnly
            RecOptions.RO_Name = obj.Name
            RecOptions.RO_OverwriteExistingDebugFile = obj.OverwriteExistingDebugFile
            RecOptions.RO_SendAdminAlert = obj.SendAdminAlert
            RecOptions.RO_WriteDebugInfo = obj.WriteDebugInfo
            RecOptions.RO_WriteToSystemLog = obj.WriteToSystemLog
        Next
        Return RecOptions
    End Function
    ''' <summary>
    ''' Returns one InstalledHotfix per Win32_QuickFixEngineering instance, keyed "0", "1" and so
    ''' on.
    ''' </summary>
    Friend Function ServerConfig_InstalledHotfixes(ByVal ServerName As String) As Object
        Dim WMI, WMIService As Object
        Dim Hotfixes As New Collection
        Dim Hotfix As InstalledHotfix
        Dim objCount As Integer = 0
        On Error GoTo ErrorHandler
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_QuickFixEngineering")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        On Error Resume Next
        For Each obj In WMI
            Hotfix = New InstalledHotfix
            Hotfix.IH_CSName = obj.CSName
            Hotfix.IH_Description = obj.Description
            Hotfix.IH_HotFixID = obj.HotFixID
            ' InstallDate is copied exactly as WMI gives it, with no date parsing, so its format
            ' is whatever the provider reports.
            Hotfix.IH_InstallDate = obj.InstallDate
            Hotfix.IH_InstalledBy = obj.InstalledBy
            Hotfixes.Add(Hotfix, objCount)
            objCount += 1
        Next
        Return Hotfixes
    End Function
    ''' <summary>
    ''' Lists Win32_Product entries, copying eleven properties per package into InstalledSoftware.
    ''' </summary>
    Friend Function ServerConfig_InstalledSoftware(ByVal ServerName As String) As Object
        Dim WMI, WMIService As Object
        Dim InsSoftware As New Collection
        Dim Software As InstalledSoftware
        Dim objCount As Integer = 0
        On Error GoTo ErrorHandler
        WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        WMI = WMIService.ExecQuery("Select * from Win32_Product")
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End If
        On Error Resume Next
        For Each obj In WMI
            Software = New InstalledSoftware
            Software.IS_Caption = obj.Caption
            Software.IS_Description = obj.Description
            Software.IS_IdentifyingNumber = obj.IdentifyingNumber
            ' InstallDate2, not InstallDate, is read, and it is copied without conversion.
            Software.IS_InstallDate2 = obj.InstallDate2
            Software.IS_InstallLocation = obj.InstallLocation
            Software.IS_InstallState = obj.InstallState
            Software.IS_Name = obj.Name
            Software.IS_PackageCache = obj.PackageCache
            Software.IS_SKUNumber = obj.SKUNumber
            Software.IS_Vendor = obj.Vendor
            Software.IS_Version = obj.Version
            InsSoftware.Add(Software, objCount)
            objCount += 1
        Next
        Return InsSoftware
    End Function
    ''' <summary>
    ''' Uses Try/Catch instead of On Error. Only DomainRole is queried, and the number is mapped to
    ''' a label: a DomainRole of 3 gives "Member Server". A value outside 0 to 5 leaves SysRole
    ''' unchanged, which is Nothing if it was never set.
    ''' </summary>
    Friend Function ServerConfig_SystemRole(ByVal ServerName As String) As Object
        Dim WMI, WMIService As Object
        Dim SysRole As String
        Try
            WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            WMI = WMIService.ExecQuery("Select DomainRole from Win32_ComputerSystem")
            ' Errors during enumeration are swallowed. SysRole keeps any value already set, and
            ' that value is still returned.
            Try
                For Each ComputerSystem In WMI
                    Select Case ComputerSystem.DomainRole
                        Case 0
                            SysRole = "Standalone Workstation"
                        Case 1
                            SysRole = "Member Workstation"
                        Case 2
                            SysRole = "Standalone Server"
                        Case 3
                            SysRole = "Member Server"
                        Case 4
                            SysRole = "Backup Domain Controller"
                        Case 5
                            SysRole = "Primary Domain Controller"
                    End Select
                Next
            Catch
            End Try
            ServerConfig_SystemRole = SysRole
        Catch
            ' Inside Catch, Err is filled from the caught exception, so the same numbers as the On
            ' Error functions apply. For error 13 the function ends without setting a result and
            ' returns Nothing.
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Fills one OSVersion from Win32_OperatingSystem with the caption, version and service pack
    ''' numbers. The last instance enumerated wins.
    ''' </summary>
    Friend Function ServerConfig_OSVersion(ByVal ServerName As String) As Object
        Dim WMI, WMIService, objOSVer As Object
        Dim OSver As OSVersion
        Try
            WMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
            WMI = WMIService.ExecQuery("Select * from Win32_OperatingSystem")
            Try
                For Each objOSVer In WMI
                    OSver = New OSVersion
                    OSver.OS_Name = objOSVer.Caption
                    OSver.OS_Version = objOSVer.Version
                    OSver.OS_ServicePackMajorVersion = objOSVer.ServicePackMajorVersion
                    OSver.OS_ServicePackMinorVersion = objOSVer.ServicePackMinorVersion
                Next
            Catch
                ' Rethrowing sends enumeration errors to the outer Catch, so they come back as a
                ' WinError rather than being ignored as in ServerConfig_SystemRole.
                Throw
            End Try
            ' If the query returned no instances, OSver is still Nothing here, and Nothing is
            ' returned.
            ServerConfig_OSVersion = OSver
        Catch
            Select Case Err.Number
                Case 13 'It seems that the object type isn't applicable
                    Err.Clear()
                Case Else
                    Dim sError As New WinError
                    sError.Description = Err.Description
                    sError.Number = Err.Number
                    sError.Source = Err.Source
                    Return sError
            End Select
        End Try
    End Function
#End Region
End Module
