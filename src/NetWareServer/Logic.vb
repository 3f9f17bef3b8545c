Option Explicit On 
''' <summary>
''' Most L_ routines turn one action requested through IAM.aspx into a response string. The ones
''' that reach the server call a backend routine, test whether it handed back an NWError, and
''' otherwise render the result. Rendering is mostly a small HTML page whose links and forms lead
''' back to IAM.aspx with the next Action and a pipe-separated Args value. Exceptions are copied
''' into an NWError and the NW_MMP_Error output is returned instead of the page.
''' </summary>
Module Logic

    ''' <summary>
    ''' Thread-static scratch counter: each thread gets its own copy, so requests running on
    ''' different threads never see each other's value. Only the two connection routines use it, as
    ''' a zero-based position in the connection list.
    ''' </summary>
    <ThreadStatic> Private i As Integer
    <ThreadStatic> Private retInt As Integer
    ''' <summary>
    ''' Accumulates the response being built. Because it is a thread-static field rather than a
    ''' local, it keeps its value between calls on the same thread until ResetVariables clears it.
    ''' The builders that append with += or &amp; rely on that reset to start from an empty string.
    ''' </summary>
    <ThreadStatic> Private retStr As String
    ''' <summary>
    ''' Holds the untyped backend result: either an NWError or the payload (a ServerStats,
    ''' VolumeStats, NLMDetails, Collection or string) that the routine then casts into one of the
    ''' typed fields.
    ''' </summary>
    <ThreadStatic> Private retObj As Object
    <ThreadStatic> Private retAry As Array
    ''' <summary>
    ''' Holds list payloads. The next field, retVal, is the For Each variable for lists whose items
    ''' are written out directly, such as NLM names and parameter categories.
    ''' </summary>
    <ThreadStatic> Private retCol As Collection
    <ThreadStatic> Private retVal As Object

    '<local types>
    <ThreadStatic> Private retSS As ServerStats
    ''' <summary>
    ''' Typed views of retObj, one per kind of backend payload. retNWP and retUC also serve as For
    ''' Each loop variables, so after a loop they hold the last item the loop assigned.
    ''' </summary>
    <ThreadStatic> Private retNLMD As NLMDetails
    <ThreadStatic> Private retNWP As NWParameter
    <ThreadStatic> Private retUC As NWUserConn
    <ThreadStatic> Private retVS As VolumeStats
    '</local types>

#Region "Utility routines"

    ''' <summary>
    ''' Clears every thread-static field to Nothing, and each L_ routine in this module calls it
    ''' first. Threads are reused for later requests, so without the reset a page built with +=
    ''' would start with the previous request's page, and a structure from an earlier request could
    ''' be rendered. It is declared without a return type, so it returns Nothing, and callers ignore
    ''' that result.
    ''' </summary>
    Public Function ResetVariables()
        ' For value-type fields Nothing stores the type's default, so i and retInt become 0.
        ' Reference-type fields become null references.
        i = Nothing
        retInt = Nothing
        retStr = Nothing
        retObj = Nothing
        retAry = Nothing
        retCol = Nothing
        retVal = Nothing

        '<local types>
        retSS = Nothing
        retNLMD = Nothing
        retNWP = Nothing
        retUC = Nothing
        retVS = Nothing
        '</local types>

    End Function

    ''' <summary>
    ''' Replaces the five HTML-special characters so that names and values can be written into
    ''' element text and into the single-quoted attributes used on every page here. The &amp; must
    ''' be replaced first: "A&lt;B" becomes "A&amp;lt;B", whereas replacing &amp; last would turn
    ''' that into "A&amp;amp;lt;B". Nothing is returned unchanged, and concatenating Nothing in VB
    ''' yields an empty string.
    ''' </summary>
    Private Function HtmlText(ByVal Value As String) As String
        If Value Is Nothing Then Return Value
        Return Value.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("'", "&#39;").Replace("""", "&quot;")
    End Function

#End Region

#Region "Login/logout"

    ''' <summary>
    ''' Runs Server_Logon after the reset. On failure it copies Err into an NWError and passes it to
    ''' NW_MMP_Error, but it discards the string that call returns. The function never assigns a
    ''' result, so it returns Nothing whether the logon succeeds or fails.
    ''' </summary>
    Friend Function L_Server_Logon()
        Try
            ResetVariables()
            Server_Logon()
        Catch
            ' Inside a Catch block the VB Err object reflects the exception just caught, so
            ' Description, Number and Source come from whatever Server_Logon raised.
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source
            NW_MMP_Error(NWE)
        End Try
    End Function

#End Region

#Region "Server"

    ''' <summary>
    ''' Landing menu for one server; no server data is fetched. Server_CheckClientInstall only
    ''' decides between rendering the menu and returning the bare text "Client Not Installed". Every
    ''' menu link carries the same ServerName as Args, for example
    ''' Action=Statistics_Enumerate&amp;Args=SRV1. That is how the server identity travels from page
    ''' to page.
    ''' </summary>
    Friend Function L_Server_Main(ByVal ServerName As String)

        ResetVariables()
        ' ServerName is used only inside markup in this routine, so it is escaped at once. The
        ' install check takes no argument.
        ServerName = HtmlText(ServerName)
        If Server_CheckClientInstall() Then

            Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                   "<table border='0' width='208' id='table1' height='135'>" & _
                   "<tr><td height='23' width='202' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                   "<tr><td width='202' height='18' colspan='2'><i><b><font size='2'>Server: " & ServerName & "</font></b></i></td></tr>" & _
                   "<tr><td width='51' height='30' align='right'><img border='0' src='/NetWareServer/images/nw_stats.gif' width='21' height='24'> </td><td width='147' height='30'><font size='2'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=Statistics_Enumerate&Args=" & ServerName & "'>Statistics</a></font></td></tr>" & _
                   "<tr><td width='51' height='29' align='right'><img border='0' src='/NetWareServer/images/nw_vol.gif' width='21' height='24'> </td><td width='147' height='29'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeEnum&Args=" & ServerName & "'><font size='2'>Volumes</font></a></td></tr>" & _
                   "<tr><td width='51' align='right' height='31'><img border='0' src='/NetWareServer/images/nw_parameter.gif' width='21' height='24'> </td><td width='147' height='31'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=Parameter_Enumerate&Args=" & ServerName & "'><font size='2'>Parameters</font></a></td></tr>" & _
                   "<tr><td width='51' align='right' height='30'><img border='0' src='/NetWareServer/images/nw_nlm.gif' width='18' height='24'> </td><td width='147' height='30'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=NLM_Enumerate&Args=" & ServerName & "'><font size='2'>NLM</font></a></td></tr>" & _
                   "<tr><td width='51' align='right' height='31'><img border='0' src='/NetWareServer/images/nw_connect.gif' width='24' height='23'> </td><td width='147' height='31'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=User_CurrentConnections&Args=" & ServerName & "'><font size='2'>Connections</font></a></td></tr>" & _
                   "<tr><td width='51' align='right' height='30'><img border='0' src='/NetWareServer/images/nw_broadcast.gif' width='24' height='24'> </td><td width='147' height='30'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=Broadcast_Display&Args=" & ServerName & "'><font size='2'>Broadcast</font></a></td></tr>" & _
                   "<tr><td height='18' width='51'></td><td height='18' width='147' valign='bottom'></td></tr>" & _
                   "<tr><td height='18' width='51'><font size='2'>&nbsp;</font></td><td height='18' width='147' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                   "</table></html>"

        Else 'client not installed

            ' This answer is plain text with no HTML wrapper, unlike the menu.
            Return "Client Not Installed"

        End If

    End Function

#End Region

#Region "Statistics"

    ''' <summary>
    ''' Fetches one ServerStats and renders it as three sections: server, disk and network counters.
    ''' The result is classified by its simple type name. An NWError goes to NW_MMP_Error and that
    ''' text is the whole response; anything else is cast to ServerStats.
    ''' </summary>
    Friend Function L_Statistics_Enumerate(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            ' ServerName reaches the backend before HtmlText runs, so the server receives the name
            ' as typed and only the page gets the escaped form. Escaping earlier would send
            ' "&amp;" sequences to the server for a name containing "&".
            retObj = Statistics_Enumerate(ServerName)
            ' The inner Try has an empty Catch. If retObj is Nothing, GetType raises; if the
            ' payload is not a ServerStats, CType raises. Either way control falls through to
            ' rendering with retSS as ResetVariables left it. An exception raised while the fields
            ' are read then lands in the outer Catch.
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retSS = CType(retObj, ServerStats)
                End If
            Catch
            End Try
            ServerName = HtmlText(ServerName)

            ' The counters are joined with &, so each appears in its default string form with no
            ' units or grouping. Both the Back link and the server link in the footer go to
            ' Action=Default for this server.
            Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                    "<table border='0' width='222' id='table1' height='465'>" & _
                    "<tr><td height='23' width='216' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                    "<tr><td width='216' height='20' colspan='2'><img border='0' src='/NetWareServer/images/nw_stats_sm.gif' width='14' height='16'><i><b>Server Statistics</b></i></td></tr>" & _
                    "<tr><td width='109' height='18' align='right'><font size='2'>Utilization:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.ServerUtilization & "</b></font></td></tr>" & _
                    "<tr><td width='109' height='18' align='right'><font size='2'>Requests:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.ServerRequests & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Locks:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.RecordLocks & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Transactions:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.Transactions & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='103' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                    "<tr><td width='216' align='right' colspan='2' height='20'><p align='left'><i><b>Disk Statistics</i></b></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Reads:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.DiskReads & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Writes:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.DiskWrites & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Bytes Read:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.DiskBytesRead & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Bytes Written:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.DiskBytesWritten & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Dirty Sectors:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.FatSectorsDirty & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Sectors Written:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.FatSectorsWritten & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='103' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                    "<tr><td width='216' align='right' colspan='2' height='20'><p align='left'><i><b>Network </b></i><b><i>Statistics</i></b></td></tr>" & _
                    "<tr><td width='109' align='right'><font size='2'>Packets Recieved:</font></td><td width='103'><font size='2'><b>" & retSS.PacketsRecieved & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Packets Sent:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.PacketsTransmitted & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Bytes Recieved:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.BytesReceived & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Bytes Sent:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.BytesTransmitted & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='18'><font size='2'>Packets Routed:</font></td><td width='103' height='18'><font size='2'><b>" & retSS.PacketsRouted & "</b></font></td></tr>" & _
                    "<tr><td width='109' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='103' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                    "<tr><td height='18' width='109'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='103' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                    "</table></html>"

        Catch
            ' Any exception from the backend call, the cast or the rendering ends here. The Err
            ' fields are copied into a new NWError, and the NW_MMP_Error output replaces the page.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

#End Region

#Region "VolumeManagement"

    ''' <summary>
    ''' Fetches no volume list; it renders a form where the user types a volume name. Posting the
    ''' form sends VolumeName together with hidden Action=Disk_VolumeStats, MMP and Args=ServerName.
    ''' Those two values line up with the two parameters of L_Disk_VolumeStats.
    ''' </summary>
    Friend Function L_Disk_VolumeEnum(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            ServerName = HtmlText(ServerName)
            Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                    "<form method='POST' action='IAM.aspx'>" & _
                    "<table border='0' width='225' id='table1' height='160'>" & _
                    "<tr><td height='19' width='219' colspan='3'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                    "<tr><td width='219' height='21' colspan='3'><img border='0' src='/NetWareServer/images/nw_vol_sm.gif' width='14' height='16'> <b><i>Volume Management</i></b></td></tr>" & _
                    "<tr><td width='30' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='185' height='15' colspan='2'><font size='1'>&nbsp;</font></td></tr>" & _
                    "<tr><td width='30' height='18' align='right'></td><td width='181' height='18' colspan='2'><font size='2'>Enter a volume name:</font></td></tr>" & _
                    "<tr><td width='30' align='right' height='18'><font size='2'><img border='0' src='/NetWareServer/images/nw_vol_sm.gif' width='14' height='16'></font></td><td width='181' height='18' colspan='2'><font size='2'><input type='text' name='VolumeName' size='20'></font></td></tr>" & _
                    "<tr><td width='30' align='right' height='18'></td><td width='132' height='18'><p align='center'><input type='submit' value='Manage' name='B1'></td><input type='hidden' name='Action' value='Disk_VolumeStats'><input type='hidden' name='MMP' value='Novell NetWare Server'><input type='hidden' name='Args' value='" & ServerName & "'><td width='49' height='18' align='center'></td></tr>" & _
                    "<tr><td width='30' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='185' height='15' colspan='2'><font size='1'>&nbsp;</font></td></tr>" & _
                    "<tr><td height='18' width='30'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='185' valign='bottom' colspan='2'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                    "</table></form></html>"


        Catch
            ' Like two other handlers in this module, this one also fills Operation with the
            ' routine's own name before handing the NWError to NW_MMP_Error.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source
            NWE.Operation = "L_Disk_VolumeEnum"

            Return NW_MMP_Error(NWE)
        End Try

    End Function

    ''' <summary>
    ''' Fetches VolumeStats for one volume and shows its Loaded state with a toggle link, followed
    ''' by the space figures. The page is built in three pieces in retStr because the Loaded cell
    ''' differs by state.
    ''' </summary>
    Friend Function L_Disk_VolumeStats(ByVal ServerName As String, ByVal VolumeName As String)

        Dim NWE As NWError

        Try

            ResetVariables()
            retObj = Disk_VolumeStats(ServerName, VolumeName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retVS = CType(retObj, VolumeStats)
                End If
            Catch
            End Try
            ' Both names are escaped only after the backend call, so Disk_VolumeStats received
            ' them raw. From here on they go into markup and into the Args of the load and unload
            ' links.
            ServerName = HtmlText(ServerName)
            VolumeName = HtmlText(VolumeName)

            retStr = "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                   "<table border='0' width='225' id='table1' height='160'>" & _
                   "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                   "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_vol_sm.gif' width='14' height='16'> <b><i>Volume</i></b><i><b> Statistics</b></i></td></tr>" & _
                   "<tr><td width='105' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='110' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                   "<tr><td width='105' height='18' align='right'><font size='2'>Loaded:</font></td><td width='110' height='18'>"

            ' The toggle link passes "ServerName|VolumeName" as Args, for example Args=SRV1|VOL1.
            ' It uses Action=Disk_VolumeUnload while the volume is loaded and Disk_VolumeLoad when
            ' it is not. Those match the two parameters of L_Disk_VolumeUnload and
            ' L_Disk_VolumeLoad. A Loaded value that tests neither True nor False falls to the
            ' last branch and shows "Unknown".
            If retVS.Loaded Then
                retStr += "<font size='2'>True (<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeUnload&Args=" & ServerName & "|" & VolumeName & "'>UnLoad</a>)</font></td>"
            ElseIf retVS.Loaded = False Then
                retStr += "<font size='2'>False (<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeLoad&Args=" & ServerName & "|" & VolumeName & "'>Load</a>)</font></td>"
            Else
                retStr += "<font size='2'>Unknown</font></td>"
            End If

            ' The Back link on this page returns to the volume-name form (Disk_VolumeEnum), not to
            ' the server menu. The Server link in the footer goes to Default.
            retStr += "</tr><tr><td width='105' align='right' height='18'><font size='2'>Purgeable Space:</font></td><td width='110' height='18'><font size='2'>" & retVS.PurgeableSpace & "</font></td></tr>" & _
                   "<tr><td width='105' align='right' height='18'><font size='2'>Removable:</font></td><td width='110' height='18'><font size='2'>" & retVS.Removable & "</font></td></tr>" & _
                   "<tr><td width='105' align='right' height='18'><font size='2'>Total Space:</font></td><td width='110' height='18'><font size='2'>" & retVS.TotalSpace & "</font></td></tr>" & _
                   "<tr><td width='105' align='right' height='18'><font size='2'>Unusable Space:</font></td><td width='110' height='18'><font size='2'>" & retVS.UnusableSpace & "</font></td></tr>" & _
                   "<tr><td width='105' align='right' height='18'><font size='2'>Used Space:</font></td><td width='110' height='18'><font size='2'>" & retVS.UsedSpace & "</font></td></tr>" & _
                   "<tr><td width='105' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='110' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                   "<tr><td height='18' width='105'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Disk_VolumeEnum&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='110' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                   "</table></html>"

            Return retStr

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

    ''' <summary>
    ''' Only carries out the action; it renders no page. When Disk_VolumeLoad returns an NWError,
    ''' its NW_MMP_Error text is returned. Otherwise, including when the type check itself raises,
    ''' control reaches End Function with no result assigned, so a successful load returns Nothing.
    ''' </summary>
    Friend Function L_Disk_VolumeLoad(ByVal ServerName As String, ByVal VolumeName As String)
        Try

            ResetVariables()
            retObj = Disk_VolumeLoad(ServerName, VolumeName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try

        Catch
            ' An exception thrown by Disk_VolumeLoad itself lands here and is reported through
            ' NW_MMP_Error, the same way a returned NWError is.
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

    ''' <summary>
    ''' Same shape as L_Disk_VolumeLoad but calls Disk_VolumeUnload. It returns the NW_MMP_Error
    ''' text for an NWError result or an exception, and Nothing otherwise.
    ''' </summary>
    Friend Function L_Disk_VolumeUnload(ByVal ServerName As String, ByVal VolumeName As String)
        Try
            ResetVariables()

            retObj = Disk_VolumeUnload(ServerName, VolumeName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try

        Catch
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

#End Region

#Region "NLM"

    ''' <summary>
    ''' Lists the loaded NLMs from the Collection returned by NLM_Enumerate. Each NLM gets a detail
    ''' link and an Unload link, and a form for loading another NLM follows the list.
    ''' </summary>
    Friend Function L_NLM_Enumerate(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            retObj = NLM_Enumerate(ServerName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try

            ' Escaped once and reused in every row link, in the hidden Args of the load form and
            ' in the footer. The load form posts NLM and PARAM with Args=ServerName, matching the
            ' three parameters of L_NLM_Load.
            ServerName = HtmlText(ServerName)
            'Start our render of the screen with some title bar
            retStr = "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                "<form method='POST' action='IAM.aspx'>" & _
                "<table border='0' width='225' id='table1' height='216'>" & _
                    "<tr><td height='19' width='219' colspan='3'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                    "<tr><td width='219' height='21' colspan='3'><img border='0' src='/NetWareServer/images/nw_nlm_sm.gif' width='12' height='16'><b><i>NLM Management</i></b></td></tr>" & _
                    "<tr><td width='30' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='185' height='15' colspan='2'><font size='1'>&nbsp;</font></td></tr>"

            'append into the return string the list of loaded NLMs
            For Each retVal In retCol
                ' Each item's string form is written both as the link text and as the second Args
                ' field. For example, item APP.NLM on SRV1 gives Args=SRV1|APP.NLM, which matches
                ' L_NLM_Detail and L_NLM_Unload. An empty collection gives a page with no rows but
                ' still shows the load form. A retCol left as Nothing makes the loop raise, and
                ' the outer Catch returns the error text.
                retStr = retStr & "<tr><td width='30' height='18' align='right'><img border='0' src='/NetWareServer/images/nw_nlm_sm.gif' width='12' height='16'></td><td width='132' height='18'><font size='2'>&nbsp;<a href='IAM.aspx?MMP=Novell NetWare Server&Action=NLM_Detail&Args=" & ServerName & "|" & retVal & "'>" & retVal & "</a></font></td><td width='49' height='18' align='center'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=NLM_Unload&Args=" & ServerName & "|" & retVal & "'><font size='2'>Unload</font></a></td></tr>"
            Next

            'Render the remaining lines to the screen
            Return retStr & "<tr><td width='30' align='right' height='2'></td><td width='185' height='2' colspan='2'></td></tr>" & _
                   "<tr><td width='30' align='right' height='20'>&nbsp;</td><td width='185' height='20' colspan='2' valign='bottom'><b><i><font size='2'>Load NLM</font></i></b></td></tr>" & _
                   "<tr><td width='30' align='right' height='28'></td><td width='185' height='28' colspan='2' valign='top'><font size='2'>NLM:&nbsp;&nbsp;&nbsp; </font><input type='text' name='NLM' size='17'><br><font size='2'>Param: </font><input type='text' name='PARAM' size='17'><br><input type='submit' value='Load' name='B1'></td><input type='hidden' name='Action' value='NLM_Load'><input type='hidden' name='MMP' value='Novell NetWare Server'><input type='hidden' name='Args' value='" & ServerName & "'></tr>" & _
                   "<tr><td width='30' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='185' height='15' colspan='2'><font size='1'>&nbsp;</font></td></tr>" & _
                   "<tr><td height='18' width='30'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='185' valign='bottom' colspan='2'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                "</table></form></html>"

        Catch
            ' Failures while fetching, casting or walking the collection arrive here. Operation is
            ' set to this routine's name.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source
            NWE.Operation = "L_NLM_Enumerate"

            Return NW_MMP_Error(NWE)
        End Try

    End Function

    ''' <summary>
    ''' Fetches NLMDetails for one module and renders its name, description, version, revision and
    ''' date stamp. NLMName is only passed to the backend; the page shows retNLMD.Name instead. The
    ''' Back link returns to the NLM list for this server.
    ''' </summary>
    Friend Function L_NLM_Detail(ByVal ServerName As String, ByVal NLMName As String)

        Dim NWE As NWError

        Try
            ResetVariables()

            retObj = NLM_Detail(ServerName, NLMName)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retNLMD = CType(retObj, NLMDetails)
                End If
            Catch
            End Try
            ServerName = HtmlText(ServerName)

            Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
               "<table border='0' width='225' id='table1' height='182'>" & _
               "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
               "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_nlm_sm.gif' width='12' height='16'><b><i>NLM Properties</i></b></td></tr>" & _
               "<tr><td width='71' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='144' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
               "<tr><td width='71' height='18' align='right'><font size='2'>Name:</font></td><td width='144' height='18'><font size='2'>" & retNLMD.Name & "</font></td></tr>" & _
               "<tr><td width='71' align='right' height='18'><font size='2'>Description:</font></td><td width='144' height='18'><font size='2'>" & retNLMD.Description & "</font></td></tr>" & _
               "<tr><td width='71' align='right' height='18'><font size='2'>Version:</font></td><td width='144' height='18'><font size='2'>" & retNLMD.Version & "</font></td></tr>" & _
               "<tr><td width='71' align='right' height='18'><font size='2'>Revision:</font></td><td width='144' height='18'><font size='2'>" & retNLMD.Revision & "</font></td></tr>" & _
               "<tr><td width='71' align='right' height='20'><font size='2'>Date:</font></td><td width='144' height='20' valign='bottom'><font size='2'>" & retNLMD.DateStamp & "</font></td></tr>" & _
               "<tr><td width='71' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='144' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
               "<tr><td height='18' width='71'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=NLM_Enumerate&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='144' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
               "</table></html>"

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

    ''' <summary>
    ''' Only carries out the action: it passes the NLM name and parameter text to NLM_Load
    ''' unchanged. It returns the NW_MMP_Error text for an NWError result or an exception, and
    ''' Nothing on success.
    ''' </summary>
    Friend Function L_NLM_Load(ByVal ServerName As String, ByVal NLMName As String, ByVal NLMParams As String)

        Try
            ResetVariables()
            retObj = NLM_Load(ServerName, NLMName, NLMParams)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try
        Catch
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

    ''' <summary>
    ''' Only carries out the action, calling NLM_Unload with the server and NLM name from the link's
    ''' Args. It returns error text or Nothing, exactly like L_NLM_Load.
    ''' </summary>
    Friend Function L_NLM_Unload(ByVal ServerName As String, ByVal NLMName As String)
        Try
            ResetVariables()
            retObj = NLM_Unload(ServerName, NLMName)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try

        Catch
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

#End Region

#Region "Parameter"

    ''' <summary>
    ''' Renders the Collection from Parameter_Enumerate as a list of links to Parameter_Detail. The
    ''' second Args field is what L_Parameter_Detail receives as Category, so the items listed here
    ''' serve as category names.
    ''' </summary>
    Friend Function L_Parameter_Enumerate(ByVal ServerName As String)

        Dim NWE As NWError

        Try

            ResetVariables()
            retObj = Parameter_Enumerate(ServerName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try

            ServerName = HtmlText(ServerName)
            ' This += starts from an empty string only because ResetVariables set retStr to
            ' Nothing, and VB treats Nothing as empty in string concatenation. Without the reset,
            ' the previous page built on this thread would be prepended.
            retStr += "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                "<form method='POST' action='IAM.aspx'>" & _
                "<table border='0' width='225' id='table1' height='242'>" & _
                "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_parameter_sm.gif' width='14' height='16'><b><i>Parameter Management</i></b></td></tr>" & _
                "<tr><td width='30' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;</font></td></tr>"

            'append into the return string the list of parameter names
            For Each retVal In retCol
                ' Example: item Memory on server SRV1 produces a link with Args=SRV1|Memory. That
                ' link later arrives at L_Parameter_Detail as ServerName SRV1 and Category Memory.
                retStr = retStr & "<tr><td width='30' height='18' align='right'><img border='0' src='/NetWareServer/images/nw_parameter_sm.gif' width='14' height='16'></td><td width='181' height='18'><font size='2'>&nbsp;<a href='IAM.aspx?MMP=Novell NetWare Server&Action=Parameter_Detail&Args=" & ServerName & "|" & retVal & "'>" & retVal & "</a></font></td></tr>"
            Next

            'Render the remaining lines to the screen
            Return retStr & "<tr><td width='30' align='right' height='2'></td><td width='185' height='2'></td></tr>" & _
                   "<tr><td width='30' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                   "<tr><td height='18' width='30'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='185' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                "</table></form></html>"

        Catch
            ' Exceptions from the fetch or the loop, for example a retCol left as Nothing, are
            ' reported through NW_MMP_Error.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)

        End Try

    End Function

    ''' <summary>
    ''' Fetches the parameters of one category as a Collection of NWParameter and renders a
    ''' Name/Value table. Each value is a link to the page that changes it.
    ''' </summary>
    Friend Function L_Parameter_Detail(ByVal ServerName As String, ByVal Category As String)

        Dim NWE As NWError

        Try

            ResetVariables()
            retObj = Parameter_Detail(ServerName, Category)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try

            ' Category is escaped because it is written into each row's Args. It travels on to the
            ' set page, which needs it for its Back link to this page.
            ServerName = HtmlText(ServerName)
            Category = HtmlText(Category)
            retStr += "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                "<table border='0' width='218' id='table1' height='140'>" & _
                "<tr><td height='19' width='212' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                "<tr><td width='212' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_parameter_sm.gif' width='14' height='16'><b><i>Parameter Properties</i></b></td></tr>" & _
                "<tr><td width='86' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='132' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                "<tr><td width='86' height='18' align='right'><p align='center'><b><font size='2'>Name</font></b></td><td width='132' height='18'><p align='center'><b><font size='2'>Value</font></b></td></tr>"

            'append into the return string the list of Parameter names
            For Each retNWP In retCol
                ' The link carries four pipe-separated fields in the order L_Parameter_Set_Display
                ' takes them: ServerName, ParameterName, current value, Category. Example:
                ' parameter Max Items with value 100 in category Memory on SRV1 gives
                ' Args=SRV1|Max Items|100|Memory. ParameterData is escaped both inside Args and as
                ' the visible link text.
                retStr = String.Concat(retStr, _
                                       "<tr><td width='86' align='right' height='18'><font size='1'><p align='left'>", _
                                       retNWP.ParameterName, _
                                        "</font></td><td width='132' height='18'><font size='1'><p align='center'><a href='IAM.aspx?MMP=Novell NetWare Server&Action=Parameter_Set_Display&Args=", _
                                        ServerName, _
                                        "|", _
                                        retNWP.ParameterName, _
                                        "|", _
                                        HtmlText(retNWP.ParameterData), _
                                        "|", _
                                        Category, _
                                        "'>", _
                                        HtmlText(retNWP.ParameterData), _
                                        "</a></font></td></tr>")
            Next

            'Render the remaining lines to the screen
            Return String.Concat(retStr, _
                                 "<tr><td width='86' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='132' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                                 "<tr><td height='18' width='81'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Parameter_Enumerate&Args=", _
                                        ServerName, _
                                        "'>Back</a></font></td><td height='18' width='127' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", _
                                        ServerName, _
                                        "'>", _
                                        ServerName, _
                                        "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>", _
                                    "</table></html>")
        Catch
            ' Failures in the fetch, the cast or the table loop end here and are replaced by the
            ' NW_MMP_Error output.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

    ''' <summary>
    ''' Builds the edit form purely from its arguments, without contacting the server, so the shown
    ''' current value is whatever the detail page put in the link. All four values are escaped
    ''' first. The form posts ParameterValue with Args=ServerName|Parameter, matching the three
    ''' parameters of L_Parameter_Set. Category is carried only so the Back link can return to
    ''' Parameter_Detail with ServerName|Category.
    ''' </summary>
    Friend Function L_Parameter_Set_Display(ByVal ServerName As String, ByVal Parameter As String, ByVal CurrentValue As String, ByVal Category As String)

        ' Called here too so the per-thread fields stay cleared, although this routine reads none
        ' of them.
        ResetVariables()
        ServerName = HtmlText(ServerName)
        Category = HtmlText(Category)
        Parameter = HtmlText(Parameter)
        CurrentValue = HtmlText(CurrentValue)
        Return String.Concat("<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>", _
                            "<form method='POST' action='IAM.aspx'>", _
                            "<table border='0' width='218' id='table1' height='140'>", _
                            "<tr><td height='19' width='212' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>", _
                             "<tr><td width='212' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_parameter_sm.gif' width='14' height='16'><b><i>Set Parameter</i></b></td></tr>", _
                             "<tr><td width='41' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='167' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                             "<tr><td width='41' height='18' align='right'><p align='left'><b><font size='2'>Name:</font></b></td><td width='167' height='18'><p align='left'><font size='2'>", _
                             Parameter, _
                             "</font></td></tr>", _
                             "<tr><td width='41' align='right' height='18'><p align='left'><b><font size='2'>Value:</font></b></td><td width='167' height='18'><p align='left'><font size='2'>", _
                             CurrentValue, _
                             "</font></td></tr>", _
                             "<tr><td width='41' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='167' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                             "<tr><td width='41' align='right' height='15'></td><td width='167' height='15'><font size='2'>Change Parameter Value:</font></td></tr>", _
                             "<tr><td width='41' align='right' height='15'></td><td width='167' height='15'><input type='text' name='ParameterValue' size='20'></td></tr>", _
                             "<tr><td width='41' align='right' height='15'></td><td width='167' height='15'><input type='submit' value=' Set ' name='B1'></td><input type='hidden' name='Action' value='Parameter_Set'><input type='hidden' name='MMP' value='Novell NetWare Server'><input type='hidden' name='Args' value='", _
                             ServerName, _
                             "|", _
                             Parameter, _
                             "'></tr>", _
                             "<tr><td width='41' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='167' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                             "<tr><td height='18' width='41'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Parameter_Detail&Args=", _
                             ServerName, _
                             "|", _
                             Category, _
                             "'>Back</a></font></td><td height='18' width='167' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", _
                             ServerName, _
                             "'>", _
                             ServerName, _
                             "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>", _
                             "</table></Form></html>")

    End Function

    ''' <summary>
    ''' Only carries out the action: it passes the server, parameter name and new value to
    ''' Parameter_Set unchanged. It returns the NW_MMP_Error text for an NWError result or an
    ''' exception, and Nothing on success.
    ''' </summary>
    Friend Function L_Parameter_Set(ByVal ServerName As String, ByVal Parameter As String, ByVal NewValue As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            retObj = Parameter_Set(ServerName, Parameter, NewValue)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

#End Region

#Region "Console"

    ''' <summary>
    ''' Returns plain text rather than HTML: the items of the Collection from Console_Enumerate,
    ''' each followed by "~". The trailing separator is then cut off.
    ''' </summary>
    Friend Function L_Console_Enumerate(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            retObj = Console_Enumerate(ServerName)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try
            ' If the inner block left retCol as Nothing, this loop raises and the Catch below
            ' returns the error text.
            For Each retVal In retCol
                ' Example: items A and B build "A~B~". Len gives 4, so Mid(retStr, 1, 3) returns
                ' "A~B". The "~"c is a Char, converted to a string by the & operator.
                retStr = retStr & retVal & "~"c
            Next
            ' With an empty collection, retStr is still Nothing and Len returns 0. Mid is then
            ' asked for a length of -1, which raises, and the Catch returns the NW_MMP_Error text
            ' instead.
            retStr = Mid(retStr, 1, Len(retStr) - 1)
        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
        ' Reached only when the Try completes. The error branches all return from inside it.
        Return retStr
    End Function

    ''' <summary>
    ''' Passes through the text that Console_View returns for the requested screen, converted with
    ''' CStr and without any HTML wrapper. An NWError result becomes NW_MMP_Error text. If the type
    ''' check raises, retStr stays Nothing, and Nothing is returned at the end.
    ''' </summary>
    Friend Function L_Console_View(ByVal ServerName As String, ByVal Screen As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            retObj = Console_View(ServerName, Screen)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retStr = CStr(retObj)
                End If
            Catch
            End Try

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
        Return retStr
    End Function

#End Region

#Region "NCF"

    ''' <summary>
    ''' Only carries out the action: it passes the server and file name to NCF_Execute. It returns
    ''' the NW_MMP_Error text for an NWError result or an exception, and Nothing on success.
    ''' </summary>
    Friend Function L_NCF_Execute(ByVal ServerName As String, ByVal NCFile As String)
        Try
            ResetVariables()
            retObj = NCF_Execute(ServerName, NCFile)
            Try
                If retObj.GetType().Name = "NWError" Then
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try

        Catch
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

#End Region

#Region "User"

    ''' <summary>
    ''' Lists the current connections by name. Each link identifies its connection only by its
    ''' zero-based position in the returned Collection, not by any identifier taken from the
    ''' connection itself.
    ''' </summary>
    Friend Function L_User_CurrentConnections(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            ' Already 0 after ResetVariables. The numbering must start at 0 because
            ' L_User_CurrentConnections_Detail also counts positions from 0 when it resolves the
            ' link.
            i = 0
            retObj = User_CurrentConnections(ServerName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try

            ServerName = HtmlText(ServerName)
            retStr = retStr & "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                "<table border='0' width='225' id='table1' height='160'>" & _
                    "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                    "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_connect_sm.gif' width='17' height='16'><b><i>Current Connections</i></b></td></tr>" & _
                    "<tr><td width='30' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;</font></td></tr>"

            For Each retUC In retCol
                ' Example: with three connections on SRV1, the third link gets Args=SRV1|2 while
                ' its text shows that entry's Name. The counter is advanced only after the row is
                ' written.
                retStr = String.Concat(retStr, _
                                    "<tr><td width='30' align='right' height='18'><img border='0' src='/NetWareServer/images/nw_connect_sm.gif' width='17' height='16'></td><td width='181' height='18'><font size='2'>&nbsp;<a href='IAM.aspx?MMP=Novell NetWare Server&Action=User_CurrentConnections_Detail&Args=", _
                                    ServerName, _
                                    "|", _
                                    CStr(i), _
                                    "'>", _
                                    retUC.Name, _
                                    "</a></font></td></tr>")
                i += 1       'connection count is zero-bound
            Next
            'Render the remaining lines to the screen
            Return String.Concat(retStr, "<tr><td width='30' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                                        "<tr><td height='18' width='30'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", _
                                        ServerName, _
                                        "'>Back</a></font></td><td height='18' width='185' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", _
                                        ServerName, _
                                        "'>", _
                                        ServerName, _
                                        "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>", _
                   "</table></html>")

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the connection list again and walks it to position ConnNumber, then shows that
    ''' entry's name, network, node and time stamp. Because the list is fetched fresh, a connection
    ''' that opens or closes between the two requests shifts the positions. The index can then
    ''' resolve to a different entry than the one clicked.
    ''' </summary>
    Friend Function L_User_CurrentConnections_Detail(ByVal ServerName As String, ByVal ConnNumber As Integer)

        Dim NWE As NWError

        Try
            ResetVariables()
            i = 0
            retObj = User_CurrentConnections(ServerName)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                Else
                    retCol = CType(retObj, Collection) 'Downcast to Collection
                End If
            Catch
            End Try

            ServerName = HtmlText(ServerName)
            'itterate through the collection until we find the connection number passed into this method
            For Each retUC In retCol
                ' For Each assigns retUC before this test, so on Exit For it holds the entry at
                ' position ConnNumber. For example, ConnNumber 2 exits on the third pass with i =
                ' 2. A negative ConnNumber, or one past the end, lets the loop run out, leaving
                ' retUC on the last entry. With an empty collection retUC keeps its reset value.
                If i = ConnNumber Then
                    Exit For
                Else
                    i += 1
                End If
            Next

            'Render the remaining lines to the screen
            Return String.Concat("<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>", _
                   "<table border='0' width='225' id='table1' height='160'>", _
                    "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>", _
                    "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_connect_sm.gif' width='17' height='16'><b><i>Connection Details</i></b></td></tr>", _
                    "<tr><td width='65' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='150' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                    "<tr><td width='65' height='18' align='right'><font size='2'>Name:</font></td><td width='150' height='18'>", retUC.Name, "</td></tr>", _
                    "<tr><td width='65' align='right' height='18'><font size='2'>Network:</font></td><td width='150' height='18'>", retUC.Network, "</td></tr>", _
                    "<tr><td width='65' align='right' height='18'><font size='2'>Node:</font></td><td width='150' height='18'>", retUC.Node, "</td></tr>", _
                    "<tr><td width='65' align='right' height='15'><font size='2'>Date/Time:</font></td><td width='150' height='15'>", retUC.TimeStamp, "</td></tr>", _
                    "<tr><td width='65' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='150' height='15'><font size='1'>&nbsp;</font></td></tr>", _
                   "<tr><td height='18' width='65'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", ServerName, "'>Back</a></font></td><td height='18' width='150' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=", ServerName, "'>", ServerName, "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>", _
                    "</table></html>")

        Catch
            ' Failures anywhere in the lookup or the rendering are reported with Operation set to
            ' this routine's name.
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source
            NWE.Operation = "L_User_CurrentConnections_Detail"

            Return NW_MMP_Error(NWE)
        End Try

    End Function

#End Region

#Region "Broadcast"

    ''' <summary>
    ''' Renders a message form without contacting the server. The form posts Message with
    ''' Action=Broadcast_Send and Args=ServerName, matching the two parameters of L_Broadcast_Send.
    ''' </summary>
    Friend Function L_Broadcast_Display(ByVal ServerName As String)

        Dim NWE As NWError

        Try
            ResetVariables()
            ServerName = HtmlText(ServerName)
            Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
                   "<form method='POST' action='IAM.aspx'>" & _
                   "<table border='0' width='225' id='table1' height='122'>" & _
                   "<tr><td height='19' width='219' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
                   "<tr><td width='219' height='21' colspan='2'><img border='0' src='/NetWareServer/images/nw_broadcast_sm.gif' width='16' height='16'><b><i>Broadcast Message</i></b></td></tr>" & _
                   "<tr><td width='30' height='15' align='right'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;</font></td></tr>" & _
                   "<tr><td width='30' height='20' align='right'>&nbsp;</td><td width='181' height='20'><p align='center'><textarea rows='6' name='Message' cols='20'></textarea><font size='2'><br><input type='submit' value='Send' name='B1'></font></td><input type='hidden' name='Action' value='Broadcast_Send'><input type='hidden' name='MMP' value='Novell NetWare Server'><input type='hidden' name='Args' value='" & ServerName & "'></tr>" & _
                                        "<tr><td width='30' align='right' height='15'><font size='1'>&nbsp;</font></td><td width='185' height='15'><font size='1'>&nbsp;This message will be sent to all currently connected users.<br>&nbsp;</font></td></tr>" & _
                   "<tr><td height='18' width='30'><font size='2'>&nbsp;<a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>Back</a></font></td><td height='18' width='185' valign='bottom'><p align='right'><font size='1'><i>Server: <a href='/IAM.aspx?MMP=Novell NetWare Server&Action=Default&Args=" & ServerName & "'>" & ServerName & "</a></i></font><i><font size='1'>&nbsp; </font></i></td></tr>" & _
                   "</table></form></html>"

        Catch
            NWE = New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

    ''' <summary>
    ''' Only carries out the action: it passes the posted message text to Broadcast_Send unchanged.
    ''' It returns the NW_MMP_Error text for an NWError result or an exception, and Nothing on
    ''' success.
    ''' </summary>
    Friend Function L_Broadcast_Send(ByVal ServerName As String, ByVal Message As String)
        Try
            ResetVariables()
            retObj = Broadcast_Send(ServerName, Message)
            Try
                If retObj.GetType().Name = "NWError" Then 'type for error condition
                    retStr = NW_MMP_Error(CType(retObj, NWError))
                    Return retStr
                End If
            Catch
            End Try
        Catch
            Dim NWE As New NWError
            NWE.Description = Err.Description
            NWE.Number = Err.Number
            NWE.Source = Err.Source

            Return NW_MMP_Error(NWE)
        End Try
    End Function

#End Region

End Module
