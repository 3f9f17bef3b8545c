Imports iAdminLog.Log

Public Class MMP
    ''' <summary>
    ''' The path from ServerConfig is used as a folder prefix, and the Configure form appends
    ''' "NetWareServer.xml" to it itself.
    ''' </summary>
    Public Function Configure(Optional ByVal ServerName As String = "") As System.Windows.Forms.Form
        Dim LibAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(System.Windows.Forms.Application.StartupPath & "\iAdminLib.dll")
        Dim Sc As Object = LibAssembly.CreateInstance("iAdminLib.ServerConfig")
        Return New Configure(Sc.Path("NetWareServer.xml"))
    End Function

    Public Function Request(ByVal MMP_Action As String, ByVal MMP_Args As String, ByVal MMP_Form As System.Collections.Specialized.NameValueCollection, ByVal LoggedOnUser As String) As String
        ' Element 0 is always the server name, and later elements are action-specific. An empty
        ' MMP_Args still yields element 0, but any action that reads Args(1) or beyond then raises
        ' an index error.
        Dim Args As Array = Helper.String2Array(MMP_Args, "|")

        If MMP_Action = "Default" Or MMP_Action = "" Then
            MMP_Action = "Server_Main"
        End If

        ' An action that matches no Case falls out of the Select, and the function returns
        ' Nothing.
        Select Case MMP_Action
            Case "Server_Main"
                Return Logic.L_Server_Main(Args(0))
            ' Server_Logon's result is discarded and nothing is returned, so this action yields
            ' Nothing.
            Case "Server_Logon"
                Operations.Server_Logon()
            Case "Statistics_Enumerate"
                Return Logic.L_Statistics_Enumerate(Args(0))
            Case "Disk_VolumeEnum"
                Return Logic.L_Disk_VolumeEnum(Args(0))
            Case "Disk_VolumeStats"
                Return Logic.L_Disk_VolumeStats(Args(0), MMP_Form("VolumeName"))
            ' The volume name comes from Args(1) here, unlike Disk_VolumeStats, which reads the
            ' form field. After loading, the same volume's refreshed stats are returned.
            Case "Disk_VolumeLoad"
                Logic.L_Disk_VolumeLoad(Args(0), Args(1))
                Return Logic.L_Disk_VolumeStats(Args(0), Args(1))
            Case "Disk_VolumeUnload"
                Logic.L_Disk_VolumeUnload(Args(0), Args(1))
                Return Logic.L_Disk_VolumeStats(Args(0), Args(1))
            Case "NLM_Enumerate"
                Return Logic.L_NLM_Enumerate(Args(0))
            Case "NLM_Detail"
                Return Logic.L_NLM_Detail(Args(0), Args(1))
            Case "NLM_Load"
                ' The two-argument If evaluates and returns the enumeration only when the load
                ' result is Nothing. Any other load result is returned as is.
                Return If(Logic.L_NLM_Load(Args(0), MMP_Form("NLM"), MMP_Form("PARAM")), Logic.L_NLM_Enumerate(Args(0)))
            Case "NLM_Unload"
                Return If(Logic.L_NLM_Unload(Args(0), Args(1)), Logic.L_NLM_Enumerate(Args(0)))
                'Parameter
            Case "Parameter_Enumerate"
                Return Logic.L_Parameter_Enumerate(Args(0))
            Case "Parameter_Detail"
                Return Logic.L_Parameter_Detail(Args(0), Args(1))
            Case "Parameter_Set_Display"
                ' This needs four pipe-separated parts in MMP_Args.
                Return Logic.L_Parameter_Set_Display(Args(0), Args(1), Args(2), Args(3))
            Case "Parameter_Set"
                ' After the value is set, the category list is shown again rather than the changed
                ' setting.
                Logic.L_Parameter_Set(Args(0), Args(1), MMP_Form("ParameterValue"))
                Return Logic.L_Parameter_Enumerate(Args(0))
            Case "Console_Enumerate"
                Return Logic.L_Console_Enumerate(Args(0))
            Case "Console_View"
                Return Logic.L_Console_View(Args(0), Args(1))
            Case "NCF_Execute"
                ' Running the script returns to the server's main page, as Broadcast_Send does.
                Logic.L_NCF_Execute(Args(0), Args(1))
                Return Logic.L_Server_Main(Args(0))
            Case "User_CurrentConnections"
                Return Logic.L_User_CurrentConnections(Args(0))
            Case "Broadcast_Send"
                Logic.L_Broadcast_Send(Args(0), MMP_Form("Message"))
                Return Logic.L_Server_Main(Args(0))
            Case "Broadcast_Display"
                Return Logic.L_Broadcast_Display(Args(0))
            Case "User_CurrentConnections"
                Return Logic.L_User_CurrentConnections(Args(0))
            Case "User_CurrentConnections_Detail"
                Return Logic.L_User_CurrentConnections_Detail(Args(0), Args(1))
        End Select
    End Function

End Class
