' Manages local groups, users and page-file readings on a named Windows machine by binding to it
' through ADSI WinNT paths and, for page files, a WMI namespace. Every function is late-bound
' through GetObject and takes the machine name first. Each returns its result, Nothing when it
' produces no value, or a WinError in place of the result, so callers must check the type of what
' comes back. User_Create is the one function that chains others: it calls the account-setting
' helpers after the new user has been committed.
Partial Module Operations
#Region "Hardware"
    ''' <summary>
    ''' Reads each Win32_PageFileUsage instance from the root\cimv2 namespace of the named machine
    ''' and copies its properties into a new PageFileInfo, keeping query order.
    ''' </summary>
    Friend Function Hardware_PageFile_Enumerate(ByVal ServerName As String)
        Try
            Dim Counter As Integer = 0
            Dim PageFiles As New Collection
            ' The winmgmts moniker connects to WMI on ServerName; a failure at this point skips
            ' the inner block and goes straight to the outer Catch.
            Dim ManagementObject = GetObject("winmgmts:\\" & ServerName & "\root\cimv2")
            Dim PageFileUsages = ManagementObject.ExecQuery("Select * from Win32_PageFileUsage")
            ' A failure while walking the results comes back as a WinError.
            Try
                For Each PageFileUsage In PageFileUsages
                    Dim PageFileInfo As New PageFileInfo
                    PageFileInfo.PFI_AllocatedBaseSize = PageFileUsage.AllocatedBaseSize
                    PageFileInfo.PFI_Caption = PageFileUsage.Caption
                    PageFileInfo.PFI_CurrentUsage = PageFileUsage.CurrentUsage
                    PageFileInfo.PFI_Description = PageFileUsage.Description
                    PageFileInfo.PFI_InstallDate = PageFileUsage.InstallDate
                    PageFileInfo.PFI_Name = PageFileUsage.Name
                    PageFileInfo.PFI_PeakUsage = PageFileUsage.PeakUsage
                    PageFileInfo.PFI_Status = PageFileUsage.Status
                    PageFileInfo.PFI_TempPageFile = PageFileUsage.TempPageFile
                    ' Counter becomes the string key, so the first page file is keyed "0", the
                    ' next "1", and so on; a query with no instances returns an empty Collection.
                    PageFiles.Add(PageFileInfo, Counter)
                    Counter = Counter + 1
                Next
            Catch
                ' Rethrowing hands the error unchanged to the outer handler, so both connection
                ' and enumeration failures take the same path.
                Throw
            End Try
            Return PageFiles
        Catch
            ' Error number 13 is cleared and control falls out of the function with no Return, so
            ' the caller gets Nothing; any other error is returned as a WinError carrying the
            ' original description, number and source. Every function below handles errors the
            ' same way.
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Lists the machine's group names. The Filter narrows enumeration to group objects and the
    ''' Class check skips anything else; Counter advances only on additions, so keys run from "0"
    ''' with no gaps.
    ''' </summary>
    Friend Function Group_Enumerate(ByVal ServerName As String)
        Try
            Dim Counter As Integer = 0
            Dim Groups As New Collection
            Dim GroupObj = GetObject("WinNT://" & ServerName)
            GroupObj.Filter = "group"
            For Each Group In GroupObj
                If Group.Class = "Group" Then
                    Groups.Add(Group.Name, Counter)
                    Counter = Counter + 1
                End If
            Next
            Return Groups
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Creates a local group; nothing is written to the machine until SetInfo commits the new
    ''' object, and on success the function returns Nothing.
    ''' </summary>
    Friend Function Group_Create(ByVal ServerName As String, ByVal GroupName As String,
    Optional ByVal GroupDescription As String = "")
        Try
            Dim Domain = GetObject("WinNT://" & ServerName & ",computer")
            Dim Group = Domain.Create("group", GroupName)
            ' An omitted GroupDescription stores an empty description.
            Group.Description = GroupDescription
            Group.SetInfo()
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Deletes the named group through the computer container; on success the function returns
    ''' Nothing.
    ''' </summary>
    Friend Function Group_Delete(ByVal ServerName As String, ByVal GroupName As String)
        Try
            Dim Domain = GetObject("WinNT://" & ServerName & ",computer")
            Domain.Delete("group", GroupName)
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Walks every group on the machine and compares names after LCase, so "Admins" matches
    ''' "admins". Each match gets the new description committed by SetInfo; a name with no match
    ''' changes nothing and returns Nothing.
    ''' </summary>
    Friend Function Group_Description(ByVal ServerName As String, ByVal GroupName As String, ByVal GroupDescription As String)
        Try
            Dim GroupObj = GetObject("WinNT://" & ServerName & "")
            GroupObj.Filter = "group"
            For Each Group In GroupObj
                If LCase(GroupName) = LCase(Group.Name) Then
                    Group.Description = GroupDescription
                    Group.SetInfo()
                End If
            Next
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Binds to the group and the user by their WinNT paths and removes the user by its ADsPath. If
    ''' either path does not resolve, GetObject raises and a WinError is returned.
    ''' </summary>
    Friend Function Group_RemoveUser(ByVal ServerName As String, ByVal GroupName As String, ByVal UserName As String)
        Try
            Dim GroupObj = GetObject("WinNT://" & ServerName & "/" & GroupName & ",group")
            Dim UserObj = GetObject("WinNT://" & ServerName & "/" & UserName & ",user")
            GroupObj.Remove(UserObj.ADsPath)
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Same two bindings as Group_RemoveUser, then Add with the user's ADsPath.
    ''' </summary>
    Friend Function Group_AddUser(ByVal ServerName As String, ByVal GroupName As String, ByVal UserName As String)
        Try
            Dim GroupObj = GetObject("WinNT://" & ServerName & "/" & GroupName & ",group")
            Dim UserObj = GetObject("WinNT://" & ServerName & "/" & UserName & ",user")
            GroupObj.Add(UserObj.ADsPath)
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Returns the names of the group's members whose Class is "User", keyed "0", "1", ... in
    ''' enumeration order. Members of any other class are skipped without using up a key.
    ''' </summary>
    Friend Function Group_EnumerateGroupMembers(ByVal ServerName As String, ByVal GroupName As String)
        Try
            Dim Users As New Collection
            Dim Counter As Integer = 0
            Dim Group = GetObject("WinNT://" & ServerName & "/" & GroupName & ",group")
            For Each User In Group.Members
                If User.Class = "User" Then
                    Users.Add(User.Name, Counter)
                    Counter = Counter + 1
                End If
            Next
            Return Users
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Lists user account names on the machine, filtering first by the enumeration Filter and then
    ''' again by Class.
    ''' </summary>
    Friend Function User_Enumerate(ByVal ServerName As String)
        Try
            Dim Users As New Collection
            Dim Counter As Integer = 0
            Dim UserObj = GetObject("WinNT://" & ServerName)
            UserObj.Filter = "user"
            For Each User In UserObj
                If User.Class = "User" Then
                    Users.Add(User.Name, CStr(Counter))
                End If
                ' Counter increases for every enumerated object, not only users, so keys follow
                ' enumeration position. If the second object is not a User, the first two users
                ' get keys "0" and "2".
                Counter = Counter + 1
            Next
            Return Users
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Reads the account's UserFlags property and returns True when the bit with value 2 is set,
    ''' otherwise False.
    ''' </summary>
    Friend Function User_IsAccountDisabled(ByVal ServerName As String, ByVal UserName As String)
        Try
            Dim UserADSI = GetObject("WinNT://" & ServerName & "/" & UserName & ",user")
            Dim UserFlags = UserADSI.Get("UserFlags")
            ' And isolates that one bit. UserFlags 514 (512 + 2) gives 2, so the result is True;
            ' 512 gives 0, so the result is False.
            If CBool(UserFlags And 2) Then
                Return True
            Else
                Return False
            End If
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Creates a local user with password, full name and description, commits it with SetInfo, then
    ''' applies the four option flags through the account helpers.
    ''' </summary>
    Friend Function User_Create(ByVal ServerName As String, ByVal UserName As String, ByVal Password As String,
        ByVal FullName As String, ByVal Description As String,
        ByVal UserMustChangePassword As Boolean, ByVal UserCannotChangePassword As Boolean,
        ByVal PasswordNeverExpires As Boolean, ByVal AccountIsDisabled As Boolean)
        Try
            Dim ContainerObject = GetObject("WinNT://" & ServerName & ",computer")
            Dim UserObj = ContainerObject.Create("user", UserName)
            UserObj.SetPassword(Password)
            UserObj.FullName = FullName
            UserObj.Description = Description
            ' SetInfo has to run before the helper calls. They are given only ServerName and
            ' UserName, not UserObj, and the account exists on the machine only after this commit.
            UserObj.SetInfo()
            ' The helpers' return values are discarded, so a WinError returned by one of them does
            ' not reach this function's caller; on that path this function still returns Nothing.
            User_SetRequirePasswordChange(ServerName, UserName, UserMustChangePassword)
            User_SetUserCannotChangePassword(ServerName, UserName, UserCannotChangePassword)
            User_SetPasswordNeverExpire(ServerName, UserName, PasswordNeverExpires)
            User_DisableAccount(ServerName, UserName, AccountIsDisabled)
        Catch
            Select Case Err.Number
                Case 13
                    Err.Clear()
                Case Else
                    Dim Er As New WinError
                    Er.Description = Err.Description
                    Er.Number = Err.Number
                    Er.Source = Err.Source
                    Return Er
            End Select
        End Try
    End Function

End Module
