' Runs remote server administration requests: statistics, volumes, loadable modules, settable
' parameters, console screens, command files, connections and broadcasts. Almost every operation
' first calls Server_Logon, which finds an encrypted credentials XML file through one dynamically
' loaded library, decrypts the values with a second, and logs in with a path built from the dotted
' user name. An NWError from the logon is handed straight back. Otherwise the operation points an
' admin object at "\\" plus the server name and issues named calls, and any raised error is copied
' into a new NWError. The functions declare no return type, so callers get Object and must test
' its runtime type, and NW_MMP_Error renders an NWError as an HTML fragment.
Imports System.Xml
Imports System.Net


Module Operations
    ''' <summary>
    ''' Shared by every operation of a thread and overwritten on each call, so it holds only that
    ''' thread's most recent sign-on result.
    ''' </summary>
    <ThreadStatic> Private retObj As Object
    Public Const DEBUG As Integer = 0
    Public Const INFO As Integer = 1
    Public Const WARN As Integer = 2
    Public Const CRITICAL As Integer = 3
    ''' <summary>
    ''' External call into the client library, made only by Server_CheckClientInstall with both
    ''' arguments 0. A return of 0 is read there as success.
    ''' </summary>
    Private Declare Function NWCallsInit Lib "calwin32" (ByVal reserved1 As Byte, ByVal reserved2 As Byte) As Integer

    ''' <summary>
    ''' Returns True only when the init call raised no error and returned 0, its success code.
    ''' </summary>
    Friend Function Server_CheckClientInstall() As Boolean

        'Quick check to be sure they have the client installed
        On Error Resume Next
        Dim Calls As Integer
        ' With On Error Resume Next active, a missing library makes this call fail without
        ' throwing. Calls keeps its default of 0 and Err.Number carries the failure, which is why
        ' both values are tested below.
        Calls = NWCallsInit(0, 0)

        'If the client is not installed the follwoing line will fail.
        If Err.Number <> 0 Or Calls <> 0 Then
            Server_CheckClientInstall = False
            Exit Function
        End If

        ' Reached only when both checks passed, so Err.Number is 0 and True is set. On every other
        ' path the Boolean default False is returned.
        If Err.Number = 0 Then Server_CheckClientInstall = True

    End Function

    ''' <summary>
    ''' Returns Nothing after a successful login, because that path never reaches a Return, and an
    ''' NWError on any failure. Callers rely on that difference.
    ''' </summary>
    Friend Function Server_Logon()
        Try
            Dim Contexts() As String
            Dim ServerContext As String
            Dim UserName As String
            Dim Password As String
            Dim i As Integer
            Dim UBnd As Integer

            'Start some XPath Navigation.
            ' Create an XmlDocument object.
            Dim xmlDoc As New XmlDocument()

            Dim progError As NWError
            Dim AsmBase As System.Reflection.Assembly
            Dim CryptObj As Object
            Dim XMLPath As String
            ' Loads the helper assembly by file name from the startup folder and creates its
            ' config object late-bound. The string from Path is used as a prefix for the file
            ' name, so it must already end with a path separator.
            AsmBase = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\iAdminLib.dll")
            CryptObj = AsmBase.CreateInstance("iAdminLib.ServerConfig")
            XMLPath = CryptObj.Path("NetWareServer.xml")

            'Reset Our pointer
            AsmBase = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\CryptoLib.dll")
            ' Reuses the same variable for the string decryptor; the config path has already been
            ' read, so the first object is not needed again. DecryptString is resolved at run
            ' time.
            CryptObj = AsmBase.CreateInstance("CryptoLib.StringCrypto")

            'Open the XML Document
            xmlDoc.Load(XMLPath & "NetWareServer.xml")

            Dim nodeUS As XmlNode
            ' "//UserName" matches the first UserName element anywhere in the document. If there
            ' is none, the result is Nothing and reading InnerText throws, which the outer Catch
            ' turns into an NWError.
            nodeUS = xmlDoc.SelectSingleNode("//UserName")
            UserName = CryptObj.DecryptString(nodeUS.InnerText)

            Dim nodePW As XmlNode
            nodePW = xmlDoc.SelectSingleNode("//Password")
            Password = CryptObj.DecryptString(nodePW.InnerText)

            ' The decrypted user name is a dotted full name. For example, "admin.ou1.org.SRV1"
            ' splits into four parts: "admin" becomes the user, "SRV1" the server, and the middle
            ' parts build ServerContext as "ou1.org.".
            Contexts = Split(UserName, ".")

            Dim Auth As NWDirAuthLib.NWDirAuth
            Dim ServerName As String
            i = 0
            UBnd = UBound(Contexts)
            ' Case 0 is tested before Case UBnd, so a name with no dot fills only the user part
            ' and ServerName is never assigned. With two parts, "admin.SRV1", the context stays
            ' empty.
            For i = 0 To UBnd
                Select Case i
                    Case 0
                        UserName = Contexts(0)
                    Case UBnd
                        ServerName = Contexts(UBnd)
                    Case Else
                        ServerContext = ServerContext & Contexts(i) & "."
                End Select
            Next

            Try
                ' Turns each trailing dot into a backslash, so "ou1.org." becomes "ou1\org\" and
                ' the user name can be appended directly. The example above logs in as
                ' "NDS:\\SRV1\ou1\org\admin".
                ServerContext = Replace(ServerContext, ".", "\")

                Auth = New NWDirAuthLib.NWDirAuth
                Auth.Login("NDS:\\" & ServerName & "\" & ServerContext & UserName, Password)
            Catch
                progError = New NWError
                ' Inside a Catch block, Err reflects the caught exception. Its description, number
                ' and source are copied, so the inner and outer handlers return an NWError of the
                ' same shape.
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End Try
        Catch
            Dim myError As New NWError
            myError.Description = Err.Description
            myError.Number = Err.Number
            myError.Source = Err.Source
            Return myError
        End Try
    End Function
    ''' <summary>
    ''' Reads each server counter through a named call and copies it into a ServerStats. The first
    ''' call that throws abandons the rest, and an NWError is returned in place of a partial result.
    ''' </summary>
    Friend Function Statistics_Enumerate(ByVal ServerName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As ServerStats
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New ServerStats


        Try
            retObj = Server_Logon()
            ' Server_Logon returns Nothing on success, so GetType throws there and this empty
            ' Catch swallows it. Only an actual NWError result stops the operation. The same
            ' pattern recurs in every operation below.
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            ' Setting FullName to "\\" plus the server name selects the target of every Call that
            ' follows.
            src.FullName = "\\" & ServerName
            ' Each string names one counter. The late-bound result is converted implicitly to the
            ' type of the matching ServerStats field.
            returns.ServerUtilization = src.Call("Net:Stat:Server:Utilization")
            returns.FileOpens = src.Call("Net:Stat:File:Opens")
            returns.FileCreates = src.Call("Net:Stat:File:Creates")
            returns.FileRenames = src.Call("Net:Stat:File:Renames")
            returns.FileDeletes = src.Call("Net:Stat:File:Deletes")
            returns.DirectorySearches = src.Call("Net:Stat:Directory:Searches")
            returns.FileReads = src.Call("Net:Stat:File:Reads")
            returns.FileWrites = src.Call("Net:Stat:File:Writes")
            returns.FileBytesRead = src.Call("Net:Stat:File:Bytes:Read")
            returns.DiskReads = src.Call("Net:Stat:Disk:Reads")
            returns.DiskWrites = src.Call("Net:Stat:Disk:Writes")
            returns.DiskBytesRead = src.Call("Net:Stat:Disk:Bytes:Read")
            returns.DiskBytesWritten = src.Call("Net:Stat:Disk:Bytes:Written")
            returns.FatSectorsDirty = src.Call("Net:Stat:Fat:Sectors:Dirty")
            returns.FatSectorsWritten = src.Call("Net:Stat:Fat:Sectors:Written")
            returns.PacketsRecieved = src.Call("Net:Stat:Packets:Received")
            returns.PacketsTransmitted = src.Call("Net:Stat:Packets:Transmitted")
            returns.BytesReceived = src.Call("Net:Stat:Bytes:Received")
            returns.BytesTransmitted = src.Call("Net:Stat:Bytes:Transmitted")
            returns.PacketsRouted = src.Call("Net:Stat:Packets:Routed")
            returns.ServerRequests = src.Call("Net:Stat:Server:Requests")
            returns.RecordLocks = src.Call("Net:Stat:Record:Locks")
            returns.Transactions = src.Call("Net:Stat:Transactions")

        Catch
            Dim progError As New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try

        Return returns
    End Function
    ''' <summary>
    ''' Does not log on and returns nothing to its caller; each volume's short name is only shown in
    ''' a message box. The loop bound is evaluated once, and the entry is looked up again for every
    ''' name shown.
    ''' </summary>
    Friend Function Disk_VolumeEnum(ByVal ServerName As String)
        Dim i As Integer

        Dim src As NWVolAdmLib.NWVolAdm
        src = New NWVolAdmLib.NWVolAdm
        i = 0

        For i = 0 To src.FindEntry("\\" & ServerName).Entries.Count - 1
            MsgBox(src.FindEntry("\\" & ServerName).Entries(i).ShortName())
        Next
    End Function
    ''' <summary>
    ''' Logs on, targets a single volume, and copies eight of its properties into a VolumeStats. Any
    ''' failure returns an NWError.
    ''' </summary>
    Friend Function Disk_VolumeStats(ByVal ServerName As String, ByVal VolumeName As String)

        Dim src As NWVolAdmLib.NWVolAdm
        Dim returns As VolumeStats
        src = New NWVolAdmLib.NWVolAdm
        returns = New VolumeStats
        Dim progError As NWError

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            ' Volume paths add the volume after the server: server "SRV1" and volume "SYS" give
            ' "\\SRV1\SYS".
            src.FullName = "\\" & ServerName & "\" & VolumeName

            returns.HostServer = src.HostServer
            returns.LastModified = src.LastModified
            returns.Loaded = src.Loaded
            returns.PurgeableSpace = src.PurgeableSpace
            returns.Removable = src.Removable
            returns.TotalSpace = src.TotalSpace
            returns.UnusableSpace = src.UnusableSpace
            returns.UsedSpace = src.UsedSpace

        Catch
            progError = New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try

        Return returns
    End Function
    ''' <summary>
    ''' Reports the mount result only through a message box. The function returns Nothing whether
    ''' Load succeeds or not, and an NWError only when something throws.
    ''' </summary>
    Friend Function Disk_VolumeLoad(ByVal ServerName As String, ByVal VolumeName As String)

        Dim progError As NWError
        Dim src As NWVolAdmLib.NWVolAdm
        src = New NWVolAdmLib.NWVolAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName & "\" & VolumeName

            ' A False result from Load is shown to the user but is not raised as an error, unlike
            ' the module load and unload functions.
            If src.Load() Then
                MsgBox(src.ShortName() & " has been successfully mounted.")
            Else
                MsgBox(src.ShortName() & " failed to mount.")
            End If

        Catch
            progError = New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try


    End Function
    ''' <summary>
    ''' Mirrors Disk_VolumeLoad with Unload: the outcome goes only to a message box, and an NWError
    ''' is returned only on an exception.
    ''' </summary>
    Friend Function Disk_VolumeUnload(ByVal ServerName As String, ByVal VolumeName As String)

        Dim progError As NWError
        Dim src As NWVolAdmLib.NWVolAdm
        src = New NWVolAdmLib.NWVolAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName & "\" & VolumeName

            If src.Unload() Then
                MsgBox(src.ShortName() & " has been successfully dismounted.")
            Else
                MsgBox(src.ShortName() & " failed to dismount.")
            End If

        Catch
            progError = New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try


    End Function
    ''' <summary>
    ''' Builds a Collection of loaded module names by making one First call and then repeated Next
    ''' calls on the same admin object. The list ends at the first empty name.
    ''' </summary>
    Friend Function NLM_Enumerate(ByVal ServerName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As Collection
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New Collection

        Try
            ' Keeps the logon result in a local variable instead of the shared retObj. The type
            ' test that follows works the same way.
            Dim logonResult As Object
            Dim [Module] As String

            logonResult = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If logonResult.GetType.Name = "NWError" Then
                    Return logonResult
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            [Module] = src.Call("NET:Module:Name:First")
            ' The First result is added before the loop tests it. If the server reports no modules
            ' and First returns "", the collection holds one empty string and the loop never runs.
            returns.Add([Module])

            Do While [Module] <> ""
                [Module] = src.Call("NET:Module:Name:Next")
                If [Module] <> "" Then
                    returns.Add([Module])
                End If
            Loop

        Catch
            Dim progError As New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try

        Return returns
    End Function
    Friend Function NLM_Detail(ByVal ServerName As String, ByVal NLMName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As NLMDetails
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New NLMDetails
        Dim NLMDetail As Object

        Try

            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            ' Passing the module name returns a late-bound record, whose properties are copied
            ' across. Its Date property is stored in DateStamp.
            NLMDetail = src.Call("NET:Module:Info", NLMName)
            returns.Name = NLMDetail.Name
            returns.Major = NLMDetail.Major
            returns.Minor = NLMDetail.Minor
            returns.Revision = NLMDetail.Revision
            returns.DateStamp = NLMDetail.Date
            returns.Copyright = NLMDetail.Copyright
            returns.Description = NLMDetail.Description
            returns.Version = NLMDetail.Version

        Catch
            ' The number is read before anything else in the handler. Error 91 is mapped to a
            ' server-inaccessible message, and only that branch sets Operation; other errors keep
            ' their own description and leave Operation unset. The same split is repeated in later
            ' handlers.
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "NLM_Detail"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return returns

    End Function
    Friend Function NLM_Load(ByVal ServerName As String, ByVal NLMName As String, ByVal NLMParams As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        src = New NWSrvAdmLib.NWSrvAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            Dim Loaded As Boolean
            Loaded = src.LoadNLM(NLMName, NLMParams)
            ' Turns a False from LoadNLM into error 5 with a custom description. The Catch below
            ' then returns it as an NWError with number 5. On success the function returns
            ' Nothing.
            If Not Loaded Then Err.Raise(5, , "The server could not load the module " & NLMName & ".")

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "NLM_Load"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try
    End Function
    Friend Function NLM_Unload(ByVal ServerName As String, ByVal NLMName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        src = New NWSrvAdmLib.NWSrvAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            Dim Unloaded As Boolean
            Unloaded = src.UnloadNLM(NLMName)
            ' A failed unload is raised as error 5 just like a failed load, so the caller sees one
            ' NWError shape for either.
            If Not Unloaded Then Err.Raise(5, , "The server could not unload the module " & NLMName & ".")

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "NLM_Unload"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try
    End Function
    Friend Function Parameter_Enumerate(ByVal ServerName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As Collection
        Dim i As Integer
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New Collection

        i = 0
        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            i = 0

            ' Reads category names for indexes 0 through 13, fourteen calls in all. The test runs
            ' after the increment, so 13 is the last index read, and the collection keeps index
            ' order.
            Do
                returns.Add(src.Call("NET:Settable:Category", i))
                i = i + 1
            Loop Until i > 13

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "Parameter_Enumerate"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return returns
    End Function
    Friend Function Parameter_Detail(ByVal ServerName As String, ByVal Category As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As Collection
        Dim Setting As NWParameter
        Dim CategoryDetail As Object
        Dim NameSequence As Integer
        Dim i As Integer
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New Collection

        i = 0
        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try
            src.FullName = "\\" & ServerName
            i = 0

            ' Finds the index whose category name equals Category exactly. If no name matches, the
            ' loop ends with i at 14, and that index is passed to the next call.
            Do
                If src.Call("NET:Settable:Category", i) = Category Then
                    Exit Do
                End If
                i = i + 1
            Loop Until i > 13

            ' Returns a late-bound record with Sequence, Error, ParameterName and ParameterValue.
            ' Reading starts at the sequence the server reports, not at a fixed 0.
            CategoryDetail = src.Call("NET:Settable:First", i, 0)
            NameSequence = CategoryDetail.Sequence
            ' Reading continues while the record's Error is 0, so the first nonzero Error ends the
            ' list without raising anything.
            Do While CategoryDetail.Error = 0
                Setting = New NWParameter()
                Setting.ParameterName = CategoryDetail.ParameterName
                Setting.ParameterData = CategoryDetail.ParameterValue

                ' The Collection key is the sequence number converted to text. A first sequence of
                ' 0 gives keys "0", "1", "2" and so on. A duplicate key would throw and come back
                ' as an NWError.
                returns.Add(Setting, NameSequence)

                NameSequence = NameSequence + 1
                ' Each Get call asks for the next sequence number in the same category index.
                CategoryDetail = src.Call("NET:Settable:Get", i, NameSequence)
            Loop

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "Parameter_Detail"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return returns
    End Function
    Friend Function Parameter_Set(ByVal ServerName As String, ByVal Parameter As String, ByVal NewValue As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        src = New NWSrvAdmLib.NWSrvAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            ' Assigns through the Parameters property indexed by name, sending the new value as a
            ' string. On success the function returns Nothing.
            src.Parameters(Parameter) = NewValue

        Catch
            Dim progError As New NWError
            progError.Description = Err.Description
            progError.Number = Err.Number
            progError.Source = Err.Source
            Return progError
        End Try

    End Function
    Friend Function Console_Enumerate(ByVal ServerName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        src = New NWSrvAdmLib.NWSrvAdm
        Dim i As Integer
        Dim Screens As Collection
        Dim ScreenHandles() As Long
        Dim ScreenNames() As String
        ' ReDim with bound 15 gives slots 0 through 15. A seventeenth screen raises an index
        ' error, which the Catch returns as an NWError.
        ReDim ScreenHandles(15)
        ReDim ScreenNames(15)

        Screens = New Collection

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try
            src.FullName = "\\" & ServerName

            Dim ret As Boolean
            ' The SCREEN library is loaded on the server before any SCREEN call is made. Its
            ' result is kept in ret.
            ret = src.Call("NMX:Lib:Load", "SCREEN")
            i = 0
            Dim ScreenHandle As Object
            ScreenHandle = src.Call("SCREEN:First")
            ' Screen handles are walked until a handle of 0. Only the names go into the returned
            ' Collection; the handles stay in the local array.
            Do While ScreenHandle <> 0
                ScreenHandles(i) = CLng(ScreenHandle)
                ScreenNames(i) = src.Call("SCREEN:Name", ScreenHandle)
                Screens.Add(ScreenNames(i))
                ScreenHandle = src.Call("SCREEN:Next", ScreenHandle)
                i = i + 1
            Loop
        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "Console_Enumerate"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return Screens
    End Function
    Friend Function Console_View(ByVal ServerName As String, ByVal Screen As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim ScreenText As String
        src = New NWSrvAdmLib.NWSrvAdm
        Dim i As Integer
        Dim ScreenHandles() As Long
        Dim ScreenNames() As String
        ReDim ScreenHandles(15)
        ReDim ScreenNames(15)

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try
            src.FullName = "\\" & ServerName
            Dim ret As Boolean
            ' Same SCREEN library load and handle walk as Console_Enumerate, but this loop stops
            ' at the first name that equals Screen exactly.
            ret = src.Call("NMX:Lib:Load", "SCREEN")
            i = 0
            Dim ScreenHandle As Object
            ScreenHandle = src.Call("SCREEN:First")
            ' If no screen name matches, the loop ends with ScreenHandle at 0 and the screen is reported
            ' as not found.
            Do While ScreenHandle <> 0
                ScreenHandles(i) = CLng(ScreenHandle)
                ScreenNames(i) = src.Call("SCREEN:Name", ScreenHandle)
                If ScreenNames(i) = Screen Then
                    Exit Do
                End If
                ScreenHandle = src.Call("SCREEN:Next", ScreenHandle)
                i = i + 1
            Loop
            ' Error 5 goes to the Catch, which returns it with the not-found text. A nonzero
            ' handle means a match and goes on to the text call.
            If ScreenHandle = 0 Then Err.Raise(5, , "The screen " & Screen & " was not found on " & ServerName & ".")

            ' The matching handle fetches the screen's text, which is returned as a plain String.
            ScreenText = src.Call("SCREEN:Text", ScreenHandle)

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "Console_View"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return ScreenText
    End Function
    Friend Function NCF_Execute(ByVal ServerName As String, ByVal NCFile As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        src = New NWSrvAdmLib.NWSrvAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            ' Runs the named command file on the selected server. On success the function returns
            ' Nothing.
            src.ExecuteProfile(NCFile)

        Catch
            Dim ErrNumber As Integer = Err.Number
            Dim progError As New NWError
            If ErrNumber = 91 Then
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "NCF_Execute"
                Return progError
            Else
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try
    End Function
    Friend Function User_CurrentConnections(ByVal ServerName As String)

        Dim src As NWSrvAdmLib.NWSrvAdm
        Dim returns As Collection
        Dim NWUserConn As NWUserConn
        Dim ConnectionDetail As Object
        Dim IPXDetail As Object
        Dim MaxConnection As Integer
        Dim i As Integer
        src = New NWSrvAdmLib.NWSrvAdm
        returns = New Collection

        Dim mConnection As Integer
        mConnection = 0

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            ' Connection numbers run from 1 through the returned maximum, inclusive, and each is
            ' queried in turn.
            MaxConnection = src.Call("NET:CONNECTION:MAX", False)

            For i = 1 To MaxConnection
                NWUserConn = New NWUserConn
                ConnectionDetail = src.Call("NET:CONNECTION:INFO", i)
                ' Slots whose record has a nonzero Error, or whose name is empty, are skipped, so
                ' only named connections are returned.
                If ConnectionDetail.Error = 0 Then
                    If ConnectionDetail.Name <> "" Then
                        NWUserConn.Name = ConnectionDetail.name
                        ' The address record is fetched by the same connection number, and its
                        ' Network and Node are copied.
                        IPXDetail = src.Call("NET:INTERNET:ADDRESS", i)
                        NWUserConn.Network = IPXDetail.Network
                        NWUserConn.Node = IPXDetail.Node
                        NWUserConn.DateStamp = ConnectionDetail.Date
                        NWUserConn.TimeStamp = ConnectionDetail.Time
                        ' The key counts only the connections kept, not slot numbers. If only
                        ' slots 1 and 3 are in use, the keys are "0" and "1".
                        returns.Add(NWUserConn, mConnection)
                        mConnection = mConnection + 1
                    End If
                End If
            Next i

        Catch
            Dim ErrNumber As Integer = Err.Number
            If ErrNumber = 91 Then
                Dim progError As New NWError
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "User_CurrentConnections"
                Return progError
            Else
                Dim progError As New NWError
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try

        Return returns
    End Function
    Friend Function Broadcast_Send(ByVal ServerName As String, ByVal Message As String)

        Dim src As NWSrvAdmLib.NWSrvAdm

        src = New NWSrvAdmLib.NWSrvAdm

        Try
            retObj = Server_Logon()
            Try
                'FFFFF! Only way to tell what type of object we are a returning.
                If retObj.GetType.Name = "NWError" Then
                    Return retObj
                End If
            Catch
            End Try

            src.FullName = "\\" & ServerName
            ' The message is the call's single argument and its result is not read. On success the
            ' function returns Nothing.
            src.Call("NET:BROADCAST:SEND", Message)

        Catch
            Dim ErrNumber As Integer = Err.Number
            If ErrNumber = 91 Then
                Dim progError As New NWError
                progError.Description = "The remote server: " & ServerName & " is inaccessible. Please ensure that NMXSERV.NLM is loaded."
                progError.Number = Err.Number
                progError.Source = Err.Source
                progError.Operation = "Broadcast_Send"
                Return progError
            Else
                Dim progError As New NWError
                progError.Description = Err.Description
                progError.Number = Err.Number
                progError.Source = Err.Source
                Return progError
            End If
        End Try
    End Function
    Friend Function NW_MMP_Error(ByVal progError As NWError)

        ' Two specific error numbers get their Source and Description replaced with
        ' connection-failure text. All other numbers keep what the NWError already holds.
        Select Case progError.Number
            Case 429
                progError.Source = "obnoRo Mobile Server"
                progError.Description = "Unable to connect to the remote server. Please check the network cable or be sure it is powered up."
            Case -2147467259
                progError.Source = "NW MMP"
                progError.Description = "Unable to connect to the remote server. Please check the network cable or be sure it is powered up and that NMXSERV.NLM is loaded."
        End Select

        Dim ErrorMessage() As String
        ' Bound 8 gives nine pieces. They are joined with an empty separator, so their order is
        ' the final markup order.
        ReDim ErrorMessage(8)
        ' Text fields are HTML-encoded before they go into the markup. Number is numeric and is
        ' inserted as is.
        ErrorMessage(0) = "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
        "<table border='0' width='190' id='table1' height='124'><tr><td height='23' width='184' colspan='2'><p align='left'>" & _
        "<font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td>" & _
        "</tr><tr><td width='184' height='20' colspan='2'><b><i>Error</i></b></td></tr><tr><td width='184' colspan='2' height='15'>" & _
        "<font size='1'>&nbsp;</font></td></tr><tr><td width='180' colspan='2'><font size='2'><b>Source: </b>" & WebUtility.HtmlEncode(progError.Source) & ":" & WebUtility.HtmlEncode(progError.Operation) & _
        "</font></td></tr><tr><td width='184' height='15' colspan='2'><b><font size='2'>Description: </b>" & _
        progError.Number & ": " & WebUtility.HtmlEncode(progError.Description)
        ErrorMessage(1) = "</font></td></tr><tr><td width='184' height='15' colspan='2'><p align='center'><font size='1'>&nbsp;</font><br>" & _
        "<font size='1'><a href='http://www.vendor-support.example/Support/Req.asp?Number="
        ErrorMessage(2) = progError.Number
        ErrorMessage(3) = "&Description="
        ' Query values are URL-encoded so that spaces, "&" or "=" in a description cannot break
        ' the link's parameters.
        ErrorMessage(4) = WebUtility.UrlEncode(progError.Description)
        ErrorMessage(5) = "&Operation="
        ErrorMessage(6) = WebUtility.UrlEncode(progError.Operation)
        ErrorMessage(7) = "&Source="
        ErrorMessage(8) = WebUtility.UrlEncode(progError.Source)
        ' The closing markup is appended after the joined pieces, and the result is returned by
        ' assigning it to the function name.
        NW_MMP_Error = Join(ErrorMessage, "") & "'>Report this Error</a><br>(Internet Access Required)</font></td></tr><tr><td width='184' height='15' colspan='2'><font size='1'>&nbsp;</font></td>" & _
                                        "</tr><tr><td height='18' width='60'><font size='2'>&nbsp;</font></td><td height='18' width='120' valign='bottom'>" & _
                                        "<p align='right'><font size='1'>ERROR</font><i><font size='2'>&nbsp; </font></i></td></tr></table></html>"

        ' Clears the error state left by the caught error, so it does not carry over into later
        ' Err checks on this thread.
        Err.Clear()
    End Function
End Module
