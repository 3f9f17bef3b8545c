Imports System.Collections.Specialized
Imports System.Net
Imports System.Reflection

''' <summary>
''' The module's start class, called by the web dispatch with the Action and the Args
''' ("server|input|input..") of the request. Every operation of the Operations module is reached
''' by its name: its inputs beyond the server come from the further Args fields or from posted
''' form fields named as its parameters; a form asks for them when they are missing.
''' </summary>
Public Class MMP
    Public Const DisplayName As String = "Windows Server"

    ' The menu's groups, in the order of the Operations regions, and the name prefixes of their
    ' operations.
    Private Shared ReadOnly Groups As String(,) = { _
        {"Server Settings", "ServerConfig_"}, {"Services", "Service_"}, {"Processes", "Process_"}, _
        {"Command", "Command_"}, {"Network", "Network_"}, {"Hardware", "Hardware_"}, _
        {"Groups", "Group_"}, {"Users", "User_"}, {"Scheduled Tasks", "Task_"}, _
        {"Directories and NTFS", "DIRECTORY_ NTFS_"}, {"Shares", "Share_"}, {"Compression", "Compress_"}, _
        {"Power", "Power_"}, {"Print Jobs", "Printer_"}}

    Public Function Request(ByVal MMP_Action As String, ByVal MMP_Args As String, ByVal MMP_Form As NameValueCollection, ByVal LoggedOnUser As String) As String
        Dim Args As String() = Split(MMP_Args, "|")
        Dim ServerName As String = Args(0)
        Dim Operation As MethodInfo = Nothing
        For Each Group As MethodInfo() In GroupOperations()
            For Each Method As MethodInfo In Group
                If Method.Name = MMP_Action Then Operation = Method
            Next
        Next
        If Operation Is Nothing Then Return Menu(ServerName)

        ' The inputs after the server: an Args field, else the form field of the parameter's name.
        Dim Parameters As ParameterInfo() = Operation.GetParameters()
        Dim Values(Parameters.Length - 1) As Object
        Values(0) = ServerName
        Dim Given As Boolean = False
        Dim Missing As Boolean = False
        For i As Integer = 1 To Parameters.Length - 1
            Dim Value As String = Nothing
            If i < Args.Length Then
                Value = Args(i)
            ElseIf MMP_Form IsNot Nothing Then
                Value = MMP_Form(Parameters(i).Name)
            End If
            If Value IsNot Nothing Then
                Given = True
                Values(i) = Value
            ElseIf Parameters(i).IsOptional Then
                Values(i) = Parameters(i).DefaultValue
            Else
                Missing = True
            End If
        Next
        If Missing Then Return Page(ServerName, MMP_Action, InputForm(ServerName, MMP_Action, Parameters))

        Dim Result As Object
        Try
            For i As Integer = 1 To Parameters.Length - 1
                If Parameters(i).ParameterType IsNot GetType(Object) Then Values(i) = CTypeDynamic(Values(i), Parameters(i).ParameterType)
            Next
            Err.Clear() ' an error left on this thread by an earlier request
            Result = Operation.Invoke(Nothing, Values)
        Catch ex As Exception
            If TypeOf ex Is TargetInvocationException Then ex = ex.InnerException
            Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex)
            Dim Thrown As New WinError
            Thrown.Description = Err.Description
            Thrown.Number = Err.Number
            Thrown.Source = Err.Source
            Result = Thrown
        End Try
        If TypeOf Result Is WinError Then
            If CType(Result, WinError).Operation Is Nothing Then CType(Result, WinError).Operation = MMP_Action
            Return Win_MMP_Error(Result)
        End If

        Dim Body As String = Render(Result)
        ' An operation whose inputs are all optional (a setting read and written) offers its form
        ' again below the value it read.
        If Not Given AndAlso Parameters.Length > 1 Then Body &= InputForm(ServerName, MMP_Action, Parameters)
        Return Page(ServerName, MMP_Action, Body)
    End Function

    ' The operations of each menu group, in their order in the Operations module.
    Private Shared Function GroupOperations() As List(Of MethodInfo())
        Dim Methods As MethodInfo() = GetType(Operations).GetMethods(BindingFlags.Static Or BindingFlags.NonPublic)
        Array.Sort(Methods, Function(a, b) a.MetadataToken.CompareTo(b.MetadataToken))
        Dim Result As New List(Of MethodInfo())
        For g As Integer = 0 To Groups.GetUpperBound(0)
            Dim Prefixes As String() = Split(Groups(g, 1), " ")
            Result.Add(Array.FindAll(Methods, Function(m) Array.Exists(Prefixes, Function(p) m.Name.StartsWith(p))))
        Next
        Return Result
    End Function

    Private Function Link(ByVal Action As String, ByVal ServerName As String, ByVal Text As String) As String
        Return "<a href='" & WebUtility.HtmlEncode("IAM.aspx?MMP=" & DisplayName & "&Action=" & Action & "&Args=" & WebUtility.UrlEncode(ServerName)) & "'>" & WebUtility.HtmlEncode(Text) & "</a>"
    End Function

    Private Function Row(ByVal Cell As String) As String
        Return "<tr><td width='202' colspan='2'><font size='2'>" & Cell & "</font></td></tr>"
    End Function

    Private Function Page(ByVal ServerName As String, ByVal Title As String, ByVal Body As String) As String
        Return "<html><body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
            "<table border='0' width='208' id='table1'>" & _
            "<tr><td height='23' width='202' colspan='2'><p align='left'><font size='1'><a href='/IAM.aspx?MMP=IAM&Action=List'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></a></font></td></tr>" & _
            "<tr><td width='202' height='18' colspan='2'><i><b><font size='2'>Server: " & WebUtility.HtmlEncode(ServerName) & "</font></b></i></td></tr>" & _
            Row("<b>" & WebUtility.HtmlEncode(Replace(Title, "_", " ")) & "</b>") & Body & _
            If(Title = "Menu", "", "<tr><td height='18' width='99' valign='bottom'><font size='2'>" & Link("Default", ServerName, "Back") & _
                "</font></td><td height='18' width='103' valign='bottom'><p align='right'><font size='1'><i>Server: " & Link("Default", ServerName, ServerName) & "</i></font></td></tr>") & _
            "</table></body></html>"
    End Function

    Private Function Menu(ByVal ServerName As String) As String
        Dim Body As String = ""
        Dim Operations As List(Of MethodInfo()) = GroupOperations()
        For g As Integer = 0 To Groups.GetUpperBound(0)
            Body &= Row("<br><i>" & Groups(g, 0) & "</i>")
            For Each Method As MethodInfo In Operations(g)
                Body &= Row("&nbsp;" & Link(Method.Name, ServerName, Replace(Method.Name, "_", " ")))
            Next
        Next
        Return Page(ServerName, "Menu", Body)
    End Function

    ' A form with a field for each input of the operation after the server.
    Private Function InputForm(ByVal ServerName As String, ByVal Action As String, ByVal Parameters As ParameterInfo()) As String
        Dim Fields As String = ""
        For i As Integer = 1 To Parameters.Length - 1
            Dim Name As String = WebUtility.HtmlEncode(Parameters(i).Name)
            Dim Value As String = If(Parameters(i).IsOptional, CStr(Parameters(i).DefaultValue), "")
            If Parameters(i).ParameterType Is GetType(Boolean) Then
                Fields &= Row(Name & ":<br><select name='" & Name & "'><option>False</option><option>True</option></select>")
            Else
                Fields &= Row(Name & ":<br><input type='text' name='" & Name & "' size='20' value='" & WebUtility.HtmlEncode(Value) & "'>")
            End If
        Next
        Return "<form method='POST' action='IAM.aspx'>" & Fields & _
            Row("<input type='submit' value='OK' name='B1'><input type='hidden' name='Action' value='" & WebUtility.HtmlEncode(Action) & "'>" & _
                "<input type='hidden' name='MMP' value='" & DisplayName & "'><input type='hidden' name='Args' value='" & WebUtility.HtmlEncode(ServerName) & "'>") & _
            "</form>"
    End Function

    ' Nothing is a done page, a Collection a list of its items, a record a table of its public
    ' fields, anything else its text.
    Private Function Render(ByVal Value As Object) As String
        If Value Is Nothing Then Return Row("Done.")
        If TypeOf Value Is Collection Then
            Dim Items As String = ""
            For Each Item As Object In CType(Value, Collection)
                Items &= Render(Item) & If(TypeOf Item Is String, "", Row("<hr>"))
            Next
            Return If(Items = "", Row("(none)"), Items)
        End If
        If Value.GetType().Assembly Is GetType(MMP).Assembly Then
            Dim Fields As String = ""
            For Each Field As FieldInfo In Value.GetType().GetFields()
                Fields &= "<tr><td width='90' valign='top'><font size='1'>" & WebUtility.HtmlEncode(Mid(Field.Name, InStr(Field.Name, "_") + 1)) & _
                    "</font></td><td width='112'><font size='1'>" & WebUtility.HtmlEncode(CStr(Field.GetValue(Value))) & "</font></td></tr>"
            Next
            Return Fields
        End If
        Return Row(WebUtility.HtmlEncode(CStr(Value)))
    End Function
End Class
