Imports System.Reflection
Imports System.Threading

' Drives the console as a person would, on one UI thread under Xvfb: it opens IM_GUI, answers
' each modal window (message boxes are recorded and closed, dialogs handed to the test's answer),
' and reaches the forms' own controls and handlers, which the console keeps Friend or Private.
Friend Class ConsoleDriver
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Dictionary(Of String, Action(Of Form))
    Public ReadOnly Seen As New List(Of String)
    Public Gui As Form
    Private AnswerFailure As Exception
    Private ReadOnly Handled As New HashSet(Of Form)
    Private WithEvents Watch As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Shared ReadOnly Folder As String = Application.StartupPath

    ' Runs Body on an STA thread, as the console's Sub Main does, and rethrows its failure.
    Public Shared Sub Run(Body As Action(Of ConsoleDriver))
        Dim Failure As Exception = Nothing
        Dim T As New Thread(Sub()
                                Dim Driver As New ConsoleDriver
                                Try
                                    Driver.Watch.Start()
                                    Body(Driver)
                                    If Driver.AnswerFailure IsNot Nothing Then Throw Driver.AnswerFailure
                                Catch ex As Exception
                                    Failure = ex
                                Finally
                                    Driver.Watch.Stop()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        F.Dispose()
                                    Next
                                End Try
                            End Sub)
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
        T.Join()
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString(), Failure)
    End Sub

    ' Writes ServerConfig.xml beside the console with these users and devices.
    Public Shared Sub WriteConfig(Optional Licenses As Integer = 0, Optional Users As String = "", Optional Devices As String = "", Optional Modules As String = "", Optional Port As String = "1980", Optional GettingStarted As String = "False")
        File.WriteAllText(Path.Combine(Folder, "ServerConfig.xml"),
            "<ServerConfig><ShowGettingStarted>" & GettingStarted & "</ShowGettingStarted><ServerPort>" & Port & "</ServerPort>" &
            "<SSLEnable>False</SSLEnable><DebugValue>False</DebugValue><LicensesPurchased>" & Licenses & "</LicensesPurchased>" &
            "<RegistrationName/><LicenseKey/><RegisteredModules>" & Modules & "</RegisteredModules><Users>" & Users & "</Users>" &
            "<Devices>" & Devices & "</Devices></ServerConfig>")
    End Sub

    ' Runs Body with these lines as the service list of the ServiceController stand-in.
    Public Shared Sub WithServices(Listed As String, Body As Action)
        Dim Services As String = Path.Combine(Folder, "Services.txt")
        Dim Shipped As String = File.ReadAllText(Services)
        Try
            File.WriteAllText(Services, Listed)
            Body()
        Finally
            File.WriteAllText(Services, Shipped)
        End Try
    End Sub

    Public Shared Function Config() As XmlDocument
        Dim Doc As New XmlDocument
        Doc.Load(Path.Combine(Folder, "ServerConfig.xml"))
        Return Doc
    End Function

    ' Opens the console as Sub Main does; the start-up licence prompts are answered by closing.
    Public Sub Open()
        If Not Answers.ContainsKey("IM_Licensing") Then Answers("IM_Licensing") = Sub(F) Click(F, "Lic_Close")
        Gui = CType(Activator.CreateInstance(System.Type.GetType("iAdminMobile.IM_GUI, App")), Form)
        Gui.Show()
        Application.DoEvents()
    End Sub

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles Watch.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If F Is Gui OrElse Not F.Visible OrElse Handled.Contains(F) Then Continue For
            Handled.Add(F)
            Seen.Add(F.GetType().Name)
            If F.GetType().Name = "MessageBoxForm" Then
                Dim Text As FieldInfo = F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(CStr(Text.GetValue(F)))
                F.Close()
            ElseIf Answers.ContainsKey(F.GetType().Name) Then
                ' Posted, so that a dialog the answer opens is answered in turn.
                Dim Answer As Action(Of Form) = Answers(F.GetType().Name)
                F.BeginInvoke(Sub()
                                  Try
                                      Answer(F)
                                  Catch ex As Exception
                                      If AnswerFailure Is Nothing Then AnswerFailure = ex
                                      F.Close()
                                  End Try
                              End Sub)
            End If
        Next
    End Sub

    ' A control or component of a form, by its designer name.
    Public Shared Function Ctl(Of T)(Owner As Object, Name As String) As T
        Return CType(Owner.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Owner), T)
    End Function

    Public Shared Sub Click(Owner As Object, Name As String)
        Dim Item As Object = Ctl(Of Object)(Owner, Name)
        If TypeOf Item Is MenuItem Then CType(Item, MenuItem).PerformClick() Else CType(Item, Button).PerformClick()
    End Sub

    Public Shared Sub Fill(Owner As Object, Name As String, Text As String)
        Ctl(Of Control)(Owner, Name).Text = Text
    End Sub

    ' Selects the tree node with this text, as a click on it does.
    Public Sub SelectNode(Text As String)
        Dim Tree As TreeView = Ctl(Of TreeView)(Gui, "UD_Tree")
        For Each Root As TreeNode In Tree.Nodes
            For Each Node As TreeNode In Root.Nodes
                If Node.Text = Text Then Tree.SelectedNode = Node : Return
            Next
        Next
        Throw New Exception("No node " & Text)
    End Sub

    Public Function Nodes(Root As Integer) As List(Of String)
        Return Ctl(Of TreeView)(Gui, "UD_Tree").Nodes(Root).Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text).ToList()
    End Function

    Public Shared Sub Check(List As CheckedListBox, Item As String)
        List.SetItemChecked(List.Items.IndexOf(Item), True)
    End Sub
End Class
