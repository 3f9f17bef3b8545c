' Converts fixed-position date-time text into a Date, and declares plain record classes for system
' details: startup commands, boot and recovery settings, hotfixes, installed software, event logs,
' printers, services, processes, user account flags, scheduled jobs, shares, network adapters,
' routes, trustee permission flags, disks, memory and page files. The record classes have no
' methods or constructors. Each one exposes public fields under its own short prefix, so a caller
' fills an instance field by field and reads it back the same way. Most fields are String, so
' numbers, flags and timestamps travel as text, and any conversion is left to the code that reads
' them. Option Strict Off is what lets the date helper take an untyped parameter and pass it to
' Mid and Left through late binding.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.Security.Permissions
Imports System.Security.Policy
Imports System.Windows.Forms
Imports System.Management


Partial Module Operations

    ''' <summary>
    ''' The parameter has no declared type, so it is Object, and Mid and Left convert it to a string
    ''' at run time. Only the first 14 characters are used: 1–4 give the year, 5–6 the month, 7–8
    ''' the day, 9–10 the hour, 11–12 the minute and 13–14 the second. Any fraction or offset after
    ''' the 14th character is dropped, so no time-zone shift is applied to the result.
    ''' </summary>
    Public Function WMIDateStringToDate(ByVal utcDate) As Object
        ' Mid and Left return an empty piece when the input is too short. A string shorter
        ' than 14 characters therefore leaves blank parts, and ParseExact raises an exception
        ' instead of returning a partial date. The pieces are read in the invariant culture,
        ' whatever the date order of the current culture. The result is boxed as Object, so
        ' callers must cast it back to Date.
        Return Date.ParseExact( _
        Mid(utcDate, 5, 2) & "/" & _
        Mid(utcDate, 7, 2) & "/" & _
        Left(utcDate, 4) & _
        " " & _
        Mid(utcDate, 9, 2) & ":" & _
        Mid(utcDate, 11, 2) & ":" & _
        Mid(utcDate, 13, 2), "MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
''' <summary>
''' Holds one startup command entry as six text fields; unset fields stay Nothing.
''' </summary>
Public Class ServerStartupCommand
    Public SSC_Command As String
    Public SSC_Description As String
    Public SSC_Location As String
    Public SSC_Name As String
    Public SSC_SettingID As String
    Public SSC_User As String
End Class
''' <summary>
''' Every field here is a String, so the startup delay must be converted to a number before it is
''' compared or used in arithmetic.
''' </summary>
Public Class ServerStartupOption
    Public SSO_AutoResetBootEnabled As String
    Public SSO_AutoResetBootPossible As String
    Public SSO_BootupState As String
    Public SSO_SystemStartupDelay As String
End Class
''' <summary>
''' Holds boot configuration paths and names as text; nothing checks that the directory fields name
''' existing folders.
''' </summary>
Public Class BootConfiguration
    Public BC_BootDirectory As String
    Public BC_ConfigurationPath As String
    Public BC_Description As String
    Public BC_LastDrive As String
    Public BC_Name As String
    Public BC_ScratchDirectory As String
    Public BC_SettingID As String
    Public BC_TempDirectory As String
End Class
''' <summary>
''' The flag-like fields are Strings rather than Booleans, so a reader has to interpret their text
''' values itself.
''' </summary>
Public Class RecoveryOptions
    Public RO_AutoReboot As String
    Public RO_DebugFilePath As String
    Public RO_DebugInfoType As String
    Public RO_KernelDumpOnly As String
    Public RO_Name As String
    Public RO_OverwriteExistingDebugFile As String
    Public RO_SendAdminAlert As String
    Public RO_WriteDebugInfo As String
    Public RO_WriteToSystemLog As String
End Class
''' <summary>
''' The install date is kept as text; this class does not run it through WMIDateStringToDate.
''' </summary>
Public Class InstalledHotfix
    Public IH_CSName As String
    Public IH_Description As String
    Public IH_HotFixID As String
    Public IH_InstallDate As String
    Public IH_InstalledBy As String
End Class
''' <summary>
''' Holds one installed product; the version and identifying number are plain text, so comparing
''' versions as strings orders them lexically.
''' </summary>
Public Class InstalledSoftware
    Public IS_Caption As String
    Public IS_Description As String
    Public IS_IdentifyingNumber As String
    Public IS_InstallDate2 As String
    Public IS_InstallLocation As String
    Public IS_InstallState As String
    Public IS_Name As String
    Public IS_PackageCache As String
    Public IS_SKUNumber As String
    Public IS_Vendor As String
    Public IS_Version As String
End Class
Public Class OSVersion
    Public OS_Name As String
    Public OS_Version As String
    Public OS_ServicePackMajorVersion As String
    Public OS_ServicePackMinorVersion As String
End Class
''' <summary>
''' Pairs a value name with its type, both as text, and carries no data for the value itself.
''' </summary>
Public Class RegistryValue
    Public RV_ValueName As String
    Public RV_ValueType As String
End Class
Public Class EventLogFile
    Public ELF_LogFileName As String
    Public ELF_MaxFileSize As String
    Public ELF_OverWriteOutdated As String

End Class
''' <summary>
''' Holds one event entry; the event code and record number are Strings, so sorting on them compares
''' text and not numbers.
''' </summary>
Public Class EventRecord
    Public ER_Catagory As String
    Public ER_ComputerName As String
    Public ER_EventCode As String
    Public ER_Message As String
    Public ER_RecordNumber As String
    Public ER_SourceName As String
    Public ER_TimeWritten As String
    Public ER_Type As String
    Public ER_User As String
End Class
Public Class Printer
    Public P_Name As String
    Public P_Location As String
    Public P_Default As String
    Public P_ShareName As String
    Public P_WorkOffline As String
End Class
''' <summary>
''' Holds one queued job; page counts, priority and elapsed time are all text.
''' </summary>
Public Class PrintJob
    Public PJ_Name As String
    Public PJ_JobID As String
    Public PJ_Owner As String
    Public PJ_TotalPages As String
    Public PJ_Document As String
    Public PJ_ElapsedTime As String
    Public PJ_JobStatus As String
    Public PJ_Priority As String
End Class
''' <summary>
''' Holds printer capability settings, with resolutions and paper sizes as text; units are not
''' recorded in the class.
''' </summary>
Public Class PrinterCapability
    Public PC_Name As String
    Public PC_Collate As String
    Public PC_Copies As String
    Public PC_DriverVersion As String
    Public PC_Duplex As String
    Public PC_HorizontalResolution As String
    Public PC_Orientation As String
    Public PC_PaperLength As String
    Public PC_PaperWidth As String
    Public PC_PrintQuality As String
    Public PC_Scale As String
    Public PC_SpecificationVersion As String
    Public PC_TTOption As String
    Public PC_VerticalResolution As String
End Class
''' <summary>
''' Holds one service with all 25 of its fields as Strings, including the process id, exit codes and
''' the started flag.
''' </summary>
Public Class NTService
    Public NTS_AcceptPause As String
    Public NTS_AcceptStop As String
    Public NTS_Caption As String
    Public NTS_CheckPoint As String
    Public NTS_CreationClassName As String
    Public NTS_Description As String
    Public NTS_DesktopInteract As String
    Public NTS_DisplayName As String
    Public NTS_ErrorControl As String
    Public NTS_ExitCode As String
    Public NTS_InstallDate As String
    Public NTS_Name As String
    Public NTS_PathName As String
    Public NTS_ProcessId As String
    Public NTS_ServiceSpecificExitCode As String
    Public NTS_ServiceType As String
    Public NTS_Started As String
    Public NTS_StartMode As String
    Public NTS_StartName As String
    Public NTS_State As String
    Public NTS_Status As String
    Public NTS_SystemCreationClassName As String
    Public NTS_SystemName As String
    Public NTS_TagId As String
    Public NTS_WaitHint As String
End Class
''' <summary>
''' Page fault and page file counts are text, so totals need a numeric conversion first.
''' </summary>
Public Class NTProcess
    Public NTP_Caption As String
    Public NTP_Description As String
    Public NTP_Handle As String
    Public NTP_Name As String
    Public NTP_PageFaults As String
    Public NTP_PageFileUsage As String
    Public NTP_Priority As String
    Public NTP_ProcessId As String
End Class

''' <summary>
''' Unlike most classes here, the account flags are Boolean and default to False. An instance whose
''' flags are never assigned therefore reports every option as off rather than unknown.
''' </summary>
Public Class UserProperties

    Public UP_Description As String
    Public UP_FullName As String
    Public UP_ExecuteLogonScript As Boolean
    Public UP_UserAccountDisabled As Boolean
    Public UP_HomeDirectoryRequired As Boolean
    Public UP_PasswordNotRequired As Boolean
    Public UP_PasswordNoChange As Boolean
    Public UP_UnencryptedPasswordAllowed As Boolean
    Public UP_PasswordNeverExpire As Boolean
    Public UP_SmartcardRequired As Boolean
    Public UP_PasswordExpired As Boolean
End Class
''' <summary>
''' Holds one scheduled job; its schedule fields and times are text, and nothing here checks that
''' the start time comes before the until time.
''' </summary>
Public Class TaskJob
    Public TJ_Caption As String
    Public TJ_Command As String
    Public TJ_DaysOfMonth As String
    Public TJ_DaysOfWeek As String
    Public TJ_Description As String
    Public TJ_ElapsedTime As String
    Public TJ_InstallDate As String
    Public TJ_InteractDesktop As String
    Public TJ_JobID As String
    Public TJ_JobStatus As String
    Public TJ_Name As String
    Public TJ_Notify As String
    Public TJ_Owner As String
    Public TJ_Priority As String
    Public TJ_RunRepeatedly As String
    Public TJ_StartTime As String
    Public TJ_Status As String
    Public TJ_TimeSubmitted As String
    Public TJ_UntilTime As String
End Class

''' <summary>
''' The maximum-allowed count is text, and nothing ties it to the allow-maximum field.
''' </summary>
Public Class FileShare
    Public FS_AllowMaximum As String
    Public FS_Caption As String
    Public FS_MaximumAllowed As String
    Public FS_Name As String
    Public FS_Path As String
    Public FS_Type As String
    Public FS_Description As String
End Class

Public Class NetAdapterConfig

    Public NAC_AdapterType As String
    Public NAC_Description As String
    Public NAC_DeviceID As String
    Public NAC_MACAddress As String
    Public NAC_Manufacturer As String
    Public NAC_Name As String
    Public NAC_ServiceName As String
    Public NAC_ConfigManagerErrorCode As String

End Class

''' <summary>
''' Each list-like setting, such as addresses, subnets or gateways, is a single String, so several
''' entries must share one field.
''' </summary>
Public Class NetAdapterIPConfig
    Public NAIC_Description As String
    Public NAIC_MACAddress As String
    Public NAIC_DNSHostName As String
    Public NAIC_IPAddress As String
    Public NAIC_IPSubnet As String
    Public NAIC_DefaultIPGateway As String
    Public NAIC_DNSServerSearchOrder As String
    Public NAIC_DNSDomain As String
    Public NAIC_DNSDomainSuffixSearchOrder As String
    Public NAIC_DHCPEnabled As String
    Public NAIC_DHCPServer As String
    Public NAIC_DHCPLeaseObtained As String
    Public NAIC_DHCPLeaseExpires As String
    Public NAIC_WINSPrimaryServer As String
    Public NAIC_WINSSecondaryServer As String

    ''' <summary>
    ''' This is the only non-String field in the class; it defaults to 0 when it is not assigned.
    ''' </summary>
    Public NAIC_ID As Int32
End Class

''' <summary>
''' Holds an active route entry; metric and interface index are text.
''' </summary>
Public Class RouteTableEntry
    Public RTE_Age As String
    Public RTE_Caption As String
    Public RTE_Description As String
    Public RTE_Destination As String
    Public RTE_Information As String
    Public RTE_InstallDate As String
    Public RTE_InterfaceIndex As String
    Public RTE_Mask As String
    Public RTE_Metric1 As String
    Public RTE_Name As String
    Public RTE_NextHop As String
    Public RTE_Protocol As String
    Public RTE_Status As String
    Public RTE_Type As String
End Class
''' <summary>
''' Its fields are a subset of RouteTableEntry: it has no age, information, interface index,
''' protocol or type.
''' </summary>
Public Class PRouteTableEntry
    Public PRTE_Caption As String
    Public PRTE_Description As String
    Public PRTE_Destination As String
    Public PRTE_InstallDate As String
    Public PRTE_Mask As String
    Public PRTE_Metric1 As String
    Public PRTE_Name As String
    Public PRTE_NextHop As String
    Public PRTE_Status As String

End Class
''' <summary>
''' The permission flags are independent, and nothing keeps them consistent: setting NA_FullControl
''' to True does not set NA_Read or NA_Write.
''' </summary>
Public Class NTFSACE
    Public NA_Trustee As String
    Public NA_FullControl As Boolean = False
    Public NA_Modify As Boolean = False
    Public NA_Read As Boolean = False
    Public NA_Write As Boolean = False
    Public NA_ListFolder As Boolean = False
    Public NA_ReadExecute As Boolean = False
End Class

''' <summary>
''' Holds one logical disk with sizes as text, so comparing LDI_FreeSpace values as strings puts
''' "900" after "1000".
''' </summary>
Public Class LogicalDiskInfo
    Public LDI_Compressed As String
    Public LDI_Description As String
    Public LDI_DeviceID As String
    Public LDI_DriveType As String
    Public LDI_FileSystem As String
    Public LDI_FreeSpace As String
    Public LDI_MediaType As String
    Public LDI_Name As String
    Public LDI_QuotasDisabled As String
    Public LDI_QuotasRebuilding As String
    Public LDI_Size As String
    Public LDI_VolumeDirty As String
    Public LDI_VolumeName As String
    Public LDI_VolumeSerialNumber As String
End Class

''' <summary>
''' Capacity and device count are Strings and need parsing before any arithmetic.
''' </summary>
Public Class MemoryInfo
    Public MI_Location As String
    Public MI_MaxCapacity As String
    Public MI_MemoryDevices As String
    Public MI_MemoryErrorCorrection As String
    Public MI_Use As String
End Class

''' <summary>
''' Holds one page file; allocated, current and peak usage are text, so a peak-versus-allocated
''' check must convert them first.
''' </summary>
Public Class PageFileInfo
    Public PFI_AllocatedBaseSize As String
    Public PFI_Caption As String
    Public PFI_CurrentUsage As String
    Public PFI_Description As String
    Public PFI_InstallDate As String
    Public PFI_Name As String
    Public PFI_PeakUsage As String
    Public PFI_Status As String
    Public PFI_TempPageFile As String
End Class
