Imports Microsoft.VisualBasic

Imports System
Imports System.ComponentModel
Imports System.Security
Imports System.DirectoryServices
Imports System.Runtime.InteropServices
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.Security.Cryptography

Partial Module Operations

#Region "User Management"
#Region "User Properties"
    '============================================================================
    ' Name:         User_SetRequirePasswordChange
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be modified
    '               Value           - Boolean indicating what the setting will be
    ' Returns:      Nothing or a WinError object
    ' Description:  Sets the "Password reset at next logon"
    '               setting for the given user
    '============================================================================
    Friend Function User_SetRequirePasswordChange(ByVal ServerName As String, ByVal UserName As String, ByVal Value As Boolean)
        ' Declared without a return type, so it returns Object: Nothing on success, otherwise a
        ' WinError built from the Err object set by the Catch.
        Dim objUser As Object
        Dim objPath As String
        Dim Result As WinError

        Try
            ' The ",user" class suffix makes the bind fail if the name resolves to something other
            ' than a user account, such as a group.
            objPath = "WinNT://" & ServerName & "/" & UserName & ",user"
            objUser = GetObject(objPath)

            'Set/unset
            If Value = True Then
                ' A PasswordExpired value of 1 makes the user change the password at the next
                ' logon. This is the same bit User_Properties reads as &H800000.
                objUser.Put("PasswordExpired", 1)
            ElseIf Value = False Then
                objUser.Put("PasswordExpired", 0)
            End If

            ' Put only changes the local property cache; nothing reaches the account until SetInfo
            ' runs.
            objUser.SetInfo()

        Catch
            Select Case Err.Number
                ' Error 13 is cleared and the function then ends without a Return, so it yields
                ' Nothing, which callers cannot tell apart from success.
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_SetUserCannotChangePassword
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be modified
    '               Value           - Boolean indicating what the setting will be
    ' Returns:      Nothing or a WinError object
    ' Description:  Sets the "User cannot change password"
    '               setting for the given user
    '============================================================================
    Friend Function User_SetUserCannotChangePassword(ByVal ServerName As String, ByVal UserName As String, ByVal Value As Boolean)
        Dim UserFlagsCurrent As Object
        Dim UserFlagsNew As Object
        Dim objUser As Object
        Dim Result As WinError
        Dim objPath As String

        Try
            objPath = "WinNT://" & ServerName & "/" & UserName & ",user"
            objUser = GetObject(objPath)

            ' The whole flag word is read so the other bits are written back unchanged along with
            ' the one being set.
            UserFlagsCurrent = objUser.Get("UserFlags")

            'Set/unset
            If Value = True Then
                ' 64 is &H40, the "user cannot change password" bit that User_Properties reads.
                UserFlagsNew = UserFlagsCurrent Or 64
                objUser.Put("userFlags", UserFlagsNew)
            ElseIf Value = False Then
                UserFlagsNew = UserFlagsCurrent And Not 64
                objUser.Put("userFlags", UserFlagsNew)
            End If

            'Save the changes
            objUser.SetInfo()

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_SetPasswordNeverExpire
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be modified
    '               Value           - Boolean indicating what the setting will be
    ' Returns:      Nothing or a WinError object
    ' Description:  Sets the "Password never expires"
    '               setting for the given user
    '============================================================================
    Friend Function User_SetPasswordNeverExpire(ByVal ServerName As String, ByVal UserName As String, ByVal Value As Boolean)

        Dim UserFlagsCurrent As Object
        Dim UserFlagsNew As Object
        Dim objUser As Object
        Dim Result As WinError
        Dim objPath As String

        Try
            objPath = "WinNT://" & ServerName & "/" & UserName & ",user"
            objUser = GetObject(objPath)

            UserFlagsCurrent = objUser.Get("UserFlags")

            'Set/unset
            If Value = True Then
                ' 65536 is &H10000, the "password never expires" bit that User_Properties reads.
                UserFlagsNew = UserFlagsCurrent Or 65536
                objUser.Put("userFlags", UserFlagsNew)
            ElseIf Value = False Then
                UserFlagsNew = UserFlagsCurrent And Not 65536
                objUser.Put("userFlags", UserFlagsNew)
            End If

            'Save the changes
            objUser.SetInfo()

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_DisableAccount
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be modified
    '               Value           - Boolean indicating what the setting will be
    ' Returns:      Nothing or a WinError object
    ' Description:  Sets the "Account is disabled"
    '               setting for the given user
    '============================================================================
    Friend Function User_DisableAccount(ByVal ServerName As String, ByVal UserName As String, ByVal Value As Boolean)

        Dim objUser As Object
        Dim Result As WinError
        Dim objPath As String

        Try
            objPath = "WinNT://" & ServerName & "/" & UserName & ",user"
            objUser = GetObject(objPath)

            'Set/unset
            If Value = True Then
                ' AccountDisabled maps to the &H2 bit of UserFlags and, like Put, needs SetInfo to
                ' be saved.
                objUser.AccountDisabled = True
            ElseIf Value = False Then
                objUser.AccountDisabled = False
            End If

            'Save the changes
            objUser.SetInfo()

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_Delete
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be deleted
    ' Returns:      Nothing or a WinError object
    ' Description:  Deletes the given user
    '============================================================================
    Friend Function User_Delete(ByVal ServerName As String, ByVal UserName As String)
        Dim objComputer As Object
        Dim Result As WinError

        Try
            'Delete
            objComputer = GetObject("WinNT://" & ServerName & ",computer")
            ' Deleting through the computer container takes effect at once; no SetInfo is needed.
            ' The "user" class keeps a group with the same name from being matched.
            objComputer.Delete("user", UserName)

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_Properties
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be queried
    ' Returns:      UserProperties object or a WinError object
    ' Description:  Returns a list of common user properties
    '               for the given user
    '============================================================================
    Friend Function User_Properties(ByVal ServerName As String, ByVal UserName As String)
        ' Returns a UserProperties on success, a WinError on failure, or Nothing if error 13 is
        ' cleared. Callers must check the type.
        Dim UP As New UserProperties
        Dim objUser As Object
        Dim userFlags As Object
        Dim Result As WinError
        Dim objPath As String

        Try
            objPath = "WinNT://" & ServerName & "/" & UserName & ",user"
            objUser = GetObject(objPath)

            'Userflags
            userFlags = objUser.Get("UserFlags")

            'Flag: script will be run at logon
            If userFlags And &H1 Then
                UP.UP_ExecuteLogonScript = True
            Else
                UP.UP_ExecuteLogonScript = False
            End If

            'Flag: account is disabled
            If userFlags And &H2 Then
                UP.UP_UserAccountDisabled = True
            Else
                UP.UP_UserAccountDisabled = False
            End If

            'Flag: home dir required
            If userFlags And &H8 Then
                UP.UP_HomeDirectoryRequired = True
            Else
                UP.UP_HomeDirectoryRequired = False
            End If

            'Flag: no password need to logon ?!
            If userFlags And &H20 Then
                UP.UP_PasswordNotRequired = True
            Else
                UP.UP_PasswordNotRequired = False
            End If

            'Flag: user cannot change password
            If userFlags And &H40 Then
                UP.UP_PasswordNoChange = True
            Else
                UP.UP_PasswordNoChange = False
            End If

            'Flag: user can send the password unencrypted
            If userFlags And &H80 Then
                UP.UP_UnencryptedPasswordAllowed = True
            Else
                UP.UP_UnencryptedPasswordAllowed = False
            End If

            'Flag: password never expires
            If userFlags And &H10000 Then
                UP.UP_PasswordNeverExpire = True
            Else
                UP.UP_PasswordNeverExpire = False
            End If

            'Flag: smartcard required for logon
            If userFlags And &H40000 Then
                UP.UP_SmartcardRequired = True
            Else
                UP.UP_SmartcardRequired = False
            End If

            'Flag: password is expired, user must change it
            If userFlags And &H800000 Then
                UP.UP_PasswordExpired = True
            Else
                UP.UP_PasswordExpired = False
            End If

            'Other properties
            UP.UP_FullName = objUser.FullName
            UP.UP_Description = objUser.Description

            Return UP

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_GroupMembership
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user whose membership we want to know
    ' Returns:      Collection object or a WinError object
    ' Description:  Enumerates all groups, so see whether the
    '               user is a member. Keeps a collection of
    '               the member groups and returns it.
    '============================================================================
    Friend Function User_GroupMembership(ByVal ServerName As String, ByVal UserName As String)
        Dim objComputer, objMember As Object
        Dim Groups As New Collection
        Dim i As Integer = 0
        Dim Result As WinError

        Try
            ' Binding the computer without a class suffix returns its whole container. The Filter
            ' keeps enumeration to groups, and the Class check below guards each item again.
            objComputer = GetObject("WinNT://" & ServerName)
            objComputer.Filter = "group"
            For Each objItem As Object In objComputer
                If objItem.Class = "Group" Then
                    ' Every member of every group is enumerated, so the cost grows with the number
                    ' of groups times their members.
                    For Each objMember In objItem.Members
                        ' Only the Name is compared, so any member with that name counts, whatever
                        ' domain it comes from.
                        If objMember.Name = UserName Then
                            ' Collection keys must be unique, so a running counter gives "0", "1",
                            ' and so on. Positional access to a Collection starts at 1, not 0.
                            Groups.Add(objItem.Name, CStr(i))
                            i = i + 1
                        End If
                    Next
                End If
            Next
            ' Returns an empty Collection when the user is in no group.
            Return Groups
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_PasswordReset
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user whose password will be reset
    ' Returns:      Nothing or a WinError object
    ' Description:  Resets the given user's password
    '============================================================================
    Friend Function User_PasswordReset(ByVal ServerName As String, ByVal UserName As String, ByVal Password As String)
        Dim objUser As Object
        Dim Result As WinError

        Try
            'Reset
            objUser = GetObject("WinNT://" & ServerName & "/" & UserName)
            ' SetPassword writes the new password immediately; no SetInfo is needed.
            objUser.SetPassword(Password)

        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

    '============================================================================
    ' Name:         User_UnlockAccount
    ' Parameters:   ServerName      - The computer name
    '               UserName        - The user to be unlocked
    ' Returns:      Nothing or a WinError object
    ' Description:  Failed logons can result in a locked
    '               account. Sets that to false,
    '               unlocking the account.
    '============================================================================
    Friend Function User_UnlockAccount(ByVal ServerName As String, ByVal UserName As String)
        Dim objUser As Object
        Dim Result As WinError

        Try
            objUser = GetObject("WinNT://" & ServerName & "/" & UserName)
            ' Through ADSI, IsAccountLocked can only be cleared, not set. The change is saved by
            ' the SetInfo that follows.
            objUser.IsAccountLocked = False
            objUser.SetInfo()
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End Try
    End Function

#End Region
#End Region

#Region "Job Scheduler Service"
    '============================================================================
    ' Name:         Task_Enumerate (WMI)
    ' Parameters:   ServerName      - The computer name
    ' Returns:      Collection object or WinError object
    ' Description:  Enumerates the scheduled jobs in the
    '               Win32_ScheduledJob WMI class.
    '============================================================================
    Friend Function Task_Enumerate(ByVal ServerName As String)
        Dim Jobs As New Collection
        Dim objWMI As Object
        Dim objColl As Object
        Dim objItem As Object
        Dim WJ As TaskJob
        Dim count As Integer = 0
        Dim Result As WinError

        'Retrieve a list of jobs
        On Error GoTo ErrorHandler
        objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & ServerName & "\root\cimv2")
        objColl = objWMI.ExecQuery("Select * from Win32_ScheduledJob")
ErrorHandler:
        If Err.Number <> 0 Then
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Result = New WinError
                    Result.Description = Err.Description
                    Result.Number = Err.Number
                    Result.Source = Err.Source
                    Return Result
            End Select
        End If

        On Error Resume Next
        ' On Error Resume Next from here on means a property that fails to read is skipped. That
        ' field keeps its default in the fresh TaskJob, and the job is still added. Errors from
        ' the loop itself are not reported either.
        For Each objItem In objColl
            'Enumerate the scheduled jobs
            WJ = New TaskJob
            WJ.TJ_Caption = objItem.Caption
            WJ.TJ_Command = objItem.Command
            WJ.TJ_DaysOfMonth = objItem.DaysOfMonth
            WJ.TJ_DaysOfWeek = objItem.DaysOfWeek
            WJ.TJ_Description = objItem.Description
            WJ.TJ_ElapsedTime = objItem.ElapsedTime
            WJ.TJ_InstallDate = objItem.InstallDate
            WJ.TJ_InteractDesktop = objItem.InteractWithDesktop
            WJ.TJ_JobID = objItem.JobID
            WJ.TJ_JobStatus = objItem.JobStatus
            WJ.TJ_Name = objItem.Name
            WJ.TJ_Notify = objItem.Notify
            WJ.TJ_Owner = objItem.Owner
            WJ.TJ_Priority = objItem.Priority
            WJ.TJ_RunRepeatedly = objItem.RunRepeatedly
            WJ.TJ_StartTime = objItem.StartTime
            WJ.TJ_Status = objItem.Status
            WJ.TJ_TimeSubmitted = objItem.TimeSubmitted
            WJ.TJ_UntilTime = objItem.UntilTime

            ' Keys follow the same counter scheme as User_GroupMembership: "0", "1", and so on.
            ' They stay unique within this call.
            Jobs.Add(WJ, CStr(count))
            count = count + 1
        Next
        ' Returns an empty Collection when the computer has no scheduled jobs.
        Return Jobs
    End Function

#End Region

End Module
