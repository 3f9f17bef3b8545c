' Wraps WMI calls against a named remote computer: listing, creating, reading and deleting file
' shares, compressing and uncompressing directories, shutting down, rebooting or logging off the
' machine, and reading its logged-on user. The share, compress and power functions each bind to
' the computer's root\cimv2 namespace through a winmgmts moniker with impersonation. Each then
' runs a WQL query or fetches a class and acts on each object returned. Failures are returned as a
' WinError rather than thrown: runtime errors are copied into one, and nonzero WMI method return
' codes go through WMIMethodError. Win_MMP_Error turns such a WinError into a small HTML error
' page, while type-mismatch errors (number 13) are cleared instead of reported.
Imports System.Math
Imports System.Net

Partial Module Operations

#Region " Share Controls "
    ''' <summary>
    ''' Returns a Collection of FileShare records, one for every Win32_Share on the server, or a
    ''' WinError if connecting or querying raises any error other than 13. The result type is
    ''' Object, so callers must test which one they got.
    ''' </summary>
    Friend Function Share_Enumerate(ByVal ServerName As String)
        Dim ws As Object
        Dim list As New Collection
        Dim WMIShare As Object
        Dim OneShare As FileShare
        Dim iCount As Integer = 0

        'connect through winmgmts to the specified computer name
        'requires WMI extension for the selected computer
        On Error GoTo ErrorHandler
        ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

        'uses a SQL type query to return all objects that fall into this
        'category

        WMIShare = ws.ExecQuery("Select * from Win32_Share")

' This label is reached both on error and by falling through after a successful query. An
' Err.Number of zero selects the enumeration branch. On error 13 the error is cleared and the
' still empty collection is returned.
ErrorHandler:
        If Err.Number Then
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        Else
            'set the error exception to ignore failures.  If a single
            'object fails, it will then move to the next object
            On Error Resume Next

            'enumerate through each return object found with the above
            'query
            For Each WMIObj In WMIShare
                ' Under Resume Next, a property that fails to read is simply skipped, so that
                ' FileShare is still added with the field left at its default.
                OneShare = New FileShare
                OneShare.FS_AllowMaximum = WMIObj.AllowMaximum
                OneShare.FS_Caption = WMIObj.Caption
                OneShare.FS_MaximumAllowed = WMIObj.MaximumAllowed
                OneShare.FS_Name = WMIObj.Name
                OneShare.FS_Path = WMIObj.Path
                OneShare.FS_Type = WMIObj.Type
                OneShare.FS_Description = WMIObj.Description

                ' The key is the running counter as a string, so the first share is stored under
                ' "0", the second under "1". Keys stay unique because iCount rises once per loop
                ' pass.
                list.Add(OneShare, CStr(iCount))

                iCount = iCount + 1

            Next
        End If

        Return list

    End Function

    ''' <summary>
    ''' Creates a disk share (type 0 in Win32_Share.Create) of SharePath under ShareName. It returns
    ''' Nothing on success, the WMIMethodError result for a nonzero return code, or a WinError for
    ''' any other runtime error except 13.
    ''' </summary>
    Friend Function Share_Create(ByVal ServerName As String, ByVal SharePath As String, ByVal ShareName As String, ByVal MaxConnections As String, ByVal ShareDescription As String)
        Try
            Dim ws As Object
            Dim WMIShare As Object
            Dim Result As Integer

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

            'Get a pointer to the Win32_Share object
            WMIShare = ws.Get("Win32_Share")

            'I have to make 2 calls since "0" is not accepted as the call
            'needs to be "Missing"
            If MaxConnections = "" Then
                ' Missing.Value makes the late-bound call omit the MaximumAllowed argument
                ' entirely, leaving WMI's default of no fixed limit.
                Result = WMIShare.Create(SharePath, ShareName, 0, System.Reflection.Missing.Value, ShareDescription)

            Else
                Result = WMIShare.Create(SharePath, ShareName, 0, MaxConnections, ShareDescription)
            End If
            ' Create signals failure through its return value rather than an exception, so only
            ' this check turns a refused share into a WinError.
            If Result <> 0 Then Return WMIMethodError("Win32_Share.Create", Result)

        Catch
            ' Error 13 is cleared and control runs off the end of the function, so the caller
            ' receives Nothing, the same value as a success.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try

    End Function

    ''' <summary>
    ''' Deletes every share whose Name matches ShareName. A name with no match deletes nothing and
    ''' returns Nothing, the same as a success.
    ''' </summary>
    Friend Function Share_Remove(ByVal ServerName As String, ByVal ShareName As String)
        Try
            Dim ws As Object
            Dim shares As Object
            Dim share As Object

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

            'I call the ExecQuery on the win32_share object
            shares = ws.ExecQuery("Select * from Win32_Share Where Name = '" & Replace(ShareName, "'", "\'") & "'")

            ' ShareName's single quotes were escaped as \' so the name stays one WQL string
            ' literal; for example A's becomes 'A\'s'.
            For Each share In shares
                share.Delete()
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

    ''' <summary>
    ''' Works like Share_Enumerate but filtered to one name, so the collection normally holds zero
    ''' or one FileShare. Here a Try block replaces Resume Next, so a single failing property read
    ''' abandons the whole call and returns a WinError.
    ''' </summary>
    Friend Function Share_Properties(ByVal ServerName As String, ByVal ShareName As String)
        Try
            Dim ws As Object
            Dim WMIShare As Object
            Dim list As New Collection
            Dim OneShare As FileShare
            Dim iCount As Integer = 0

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

            'uses a SQL type query to return all objects that fall into this
            'category
            WMIShare = ws.ExecQuery("Select * from Win32_Share where Name='" & Replace(ShareName, "'", "\'") & "'")

            'enumerate through each return object found with the above
            'query
            For Each WMIObj In WMIShare
                OneShare = New FileShare
                OneShare.FS_AllowMaximum = WMIObj.AllowMaximum
                OneShare.FS_Caption = WMIObj.Caption
                OneShare.FS_MaximumAllowed = WMIObj.MaximumAllowed
                OneShare.FS_Name = WMIObj.Name
                OneShare.FS_Path = WMIObj.Path
                OneShare.FS_Type = WMIObj.Type
                OneShare.FS_Description = WMIObj.Description

                ' Keys follow the same "0", "1" scheme as Share_Enumerate, so callers can read
                ' either result the same way.
                list.Add(OneShare, CStr(iCount))

                iCount = iCount + 1
            Next

            Return list

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try

    End Function
#End Region

#Region " Compress Controls "
    ''' <summary>
    ''' Compresses the directory whose full path equals Path. It returns Nothing on success or when
    ''' no directory matches, and a WinError otherwise.
    ''' </summary>
    Friend Function Compress_Compress(ByVal ServerName As String, ByVal Path As String)
        Try
            Dim ws As Object
            Dim WMICompress As Object
            Dim Result As Integer

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

            ' Name in Win32_Directory is the full path; backslashes and single quotes are escaped.
            WMICompress = ws.ExecQuery("Select * from Win32_Directory where name = '" & Replace(Replace(Path, "\", "\\"), "'", "\'") & "'")

            'enumerate through wmicompress (should only match 1)
            For Each Compress In WMICompress
                ' Compress is called late-bound on the WMI object and returns 0 on success. The
                ' first nonzero code ends the loop and is returned as a WinError.
                Result = Compress.Compress
                If Result <> 0 Then Return WMIMethodError("Win32_Directory.Compress", Result)
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

    ''' <summary>
    ''' Mirror of Compress_Compress that calls Uncompress on the matching directory, with the same
    ''' results and error handling.
    ''' </summary>
    Friend Function Compress_Uncompress(ByVal ServerName As String, ByVal Path As String)
        Try
            Dim ws As Object
            Dim WMICompress As Object
            Dim Result As Integer

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")

            ' Backslashes are doubled before quotes are escaped, so the backslash added in front
            ' of a quote is not doubled again; C:\It's becomes 'C:\\It\'s'.
            WMICompress = ws.ExecQuery("Select * from Win32_Directory where name = '" & Replace(Replace(Path, "\", "\\"), "'", "\'") & "'")

            For Each Compress In WMICompress
                Result = Compress.Uncompress
                ' A nonzero Uncompress code stops at the first directory and is reported under the
                ' Win32_Directory.Uncompress name.
                If Result <> 0 Then Return WMIMethodError("Win32_Directory.Uncompress", Result)
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

#End Region

#Region " Power Controls "
    ''' <summary>
    ''' Shuts down the server. The (Shutdown) privilege in the moniker is needed for Win32Shutdown
    ''' to be allowed, and each power function below binds the same way.
    ''' </summary>
    Friend Function Power_Down(ByVal ServerName As String, ByVal Forced As Boolean)
        Try
            Dim ws As Object
            Dim WMIPower As Object

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}!\\" & ServerName & "\root\cimv2")

            WMIPower = ws.ExecQuery("Select * from Win32_OperatingSystem")

            For Each Power In WMIPower
                If Forced Then
                    ' Win32Shutdown flag 1 shuts down and adding 4 forces it, giving 5. The
                    ' method's return code is not examined here.
                    Power.Win32Shutdown(5)
                Else
                    Power.Win32Shutdown(1)
                End If
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

    ''' <summary>
    ''' Reboots the server through each Win32_OperatingSystem instance returned, with the same error
    ''' handling as Power_Down.
    ''' </summary>
    Friend Function Power_Reboot(ByVal ServerName As String, ByVal Forced As Boolean)
        Try
            Dim ws As Object
            Dim WMIPower As Object

            ws = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}!\\" & ServerName & "\root\cimv2")

            WMIPower = ws.ExecQuery("Select * from Win32_OperatingSystem")

            For Each Power In WMIPower
                If Forced Then
                    ' Flag 2 reboots; adding the force flag 4 gives 6.
                    Power.Win32Shutdown(6)
                Else
                    Power.Win32Shutdown(2)
                End If
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

    ''' <summary>
    ''' Logs off the interactive session using the same Win32Shutdown call with different flags.
    ''' </summary>
    Friend Function Power_LogOff(ByVal ServerName As String, ByVal Forced As Boolean)
        Try
            Dim ws As Object
            Dim WMIPower As Object

            ws = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}!\\" & ServerName & "\root\cimv2")

            WMIPower = ws.ExecQuery("Select * from Win32_OperatingSystem")

            For Each Power In WMIPower
                If Forced Then
                    ' Flag 0 logs off; adding the force flag 4 gives 4.
                    Power.Win32Shutdown(4)
                Else
                    Power.Win32Shutdown(0)
                End If
            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function

    ''' <summary>
    ''' Returns the UserName of the first Win32_ComputerSystem instance, leaving the loop at once.
    ''' If reading it raises an error the text "Not Logged In" is returned, and if no instance comes
    ''' back the result is Nothing.
    ''' </summary>
    Friend Function Power_LoggedOnUser(ByVal ServerName As String)
        Try
            Dim ws As Object
            Dim ColCompSys As Object

            'connect through winmgmts to the specified computer name
            'requires WMI extension for the selected computer
            ws = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}!\\" & ServerName & "\root\cimv2")

            ColCompSys = ws.InstancesOf("Win32_ComputerSystem")
            For Each CompSys In ColCompSys
                Try
                    Return CompSys.UserName
                Catch
                    Return "Not Logged In"
                End Try

            Next

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim ReturnError As New WinError
                    ReturnError.Description = Err.Description
                    ReturnError.Number = Err.Number
                    ReturnError.Source = Err.Source
                    Return ReturnError
            End Select
        End Try
    End Function
#End Region

#Region " Scripting Controls "
    Friend Function VB_ExecuteScript(ByVal ServerName As String)

    End Function
#End Region

    ''' <summary>
    ''' Renders a WinError as an HTML fragment. Error 429, the runtime's code for a COM object that
    ''' cannot be created, is first rewritten with a connection message, which changes the passed
    ''' object itself.
    ''' </summary>
    Friend Function Win_MMP_Error(ByVal progError As WinError)
        Select Case progError.Number
            Case 429
                progError.Source = "obnoRo Mobile Server"
                progError.Description = "Unable to connect to the remote server. Please check the network cable or be sure it is powered up."
        End Select

        ' Every interpolated value is HTML-encoded. In the report link's query string each value
        ' is URL-encoded first and then HTML-encoded, so it survives inside the quoted href
        ' attribute.
        Dim ErrorPage As String = "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'><table border='0' width='190' id='table1' height='124'><tr><td height='23' width='184' colspan='2'><p align='left'><font size='1'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></font></td></tr><tr><td width='184' height='20' colspan='2'><b><i>Error</i></b></td></tr><tr><td width='184' colspan='2' height='15'><font size='1'>&nbsp;</font></td></tr><tr><td width='180' colspan='2'><font size='2'><b>Source: </b>" & WebUtility.HtmlEncode(progError.Source) & ":" & WebUtility.HtmlEncode(progError.Operation) & _
        "</font></td></tr><tr><td width='184' height='15' colspan='2'><b><font size='2'>Description: </b>" & _
        WebUtility.HtmlEncode(CStr(progError.Number)) & _
        ": " & _
        WebUtility.HtmlEncode(progError.Description) & _
        "</font></td></tr><tr><td width='184' height='15' colspan='2'><p align='center'><font size='1'>&nbsp;</font><br><font size='1'><a href='http://www.support.example/Support/Req.asp?Number=" & WebUtility.HtmlEncode(WebUtility.UrlEncode(CStr(progError.Number))) & "&Description=" & WebUtility.HtmlEncode(WebUtility.UrlEncode(progError.Description)) & "&Operation=" & WebUtility.HtmlEncode(WebUtility.UrlEncode(progError.Operation)) & "&Source=" & WebUtility.HtmlEncode(WebUtility.UrlEncode(progError.Source)) & "'>Report this Error</a><br>(Internet Access Required)</font></td></tr><tr><td width='184' height='15' colspan='2'><font size='1'>&nbsp;</font></td></tr><tr><td height='18' width='60'><font size='2'>&nbsp;</font></td><td height='18' width='120' valign='bottom'><p align='right'><font size='1'>ERROR</font><i><font size='2'>&nbsp; </font></i></td></tr></table></html>"

        'Clear the error querry variable
        Err.Clear()

        ' Err was cleared above so that a leftover error number does not reach the caller's next
        ' Err check.
        Return ErrorPage

    End Function

    ' The failure of a WMI method that reports it by a nonzero return code.
    Friend Function WMIMethodError(ByVal Method As String, ByVal ReturnCode As Integer) As WinError
        ' For example, WMIMethodError("Win32_Directory.Compress", 2) gives Source
        ' "Win32_Directory.Compress", Number 2 and Description "Win32_Directory.Compress failed.".
        ' Operation is left unset.
        Dim ReturnError As New WinError
        ReturnError.Description = Method & " failed."
        ReturnError.Number = ReturnCode
        ReturnError.Source = Method
        Return ReturnError
    End Function

End Module
