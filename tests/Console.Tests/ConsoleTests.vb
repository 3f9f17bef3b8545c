Imports Console.Tests.ConsoleDriver

' The console's jobs through its own handlers, from a ServerConfig.xml each test writes.
Public Class ConsoleTests
    Private Const Device As String = "<Device><DisplayName>FS1 server</DisplayName><DeviceIP>FS1</DeviceIP><MMPs><MMP>Test Pack</MMP></MMPs></Device>"
    Private Const User As String = "<User><FirstName>Ann</FirstName><LastName>Lee</LastName><E-Mail>ann@example.com</E-Mail><UserID>DOM\ann</UserID><ACL><ACE>FS1 server</ACE></ACL></User>"

    ' A module pack of the console's kind in the install folder's MMP folder; its registered path.
    Private Shared Function TestPack() As String
        Dim Pack As String = Path.Combine(Folder, "MMP", "TestPack")
        Directory.CreateDirectory(Pack)
        File.WriteAllText(Path.Combine(Pack, "TestPack.xml"), "<MMP><Type>Server</Type><DisplayName>Test Pack</DisplayName><Name>Test</Name><Version>1.0</Version><Assembly>TestPack.dll</Assembly><Instance>TestPack.MMP</Instance></MMP>")
        ' A pack's own settings file beside its descriptor, with no Type.
        File.WriteAllText(Path.Combine(Pack, "Settings.xml"), "<Settings><Timeout>30</Timeout></Settings>")
        Return Folder & "\MMP\TestPack\TestPack.xml"
    End Function

    <Fact>
    Public Sub ConsoleOpensBehindTheExpiredTrial()
        WriteConfig()
        Run(Sub(D)
                D.Open()
                Assert.Contains("trial period has expired", D.Messages(0))
                Assert.Equal({"MessageBoxForm", "IM_Licensing"}, D.Seen)
                Assert.Equal({"Users", "Managed Devices"}, Ctl(Of TreeView)(D.Gui, "UD_Tree").Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub TrialIsOverAndAMadeUpKeyDoesNotValidate()
        WriteConfig()
        Dim Status As String = Nothing
        Run(Sub(D)
                D.Answers("IM_Licensing") = Sub(F)
                                                Fill(F, "Lic_Key", "AAAA-BBBB-CCCC")
                                                Status = Ctl(Of Label)(F, "stat_status").Text
                                                Click(F, "Lic_Close")
                                            End Sub
                D.Open()
                Dim LicSec As Object = Activator.CreateInstance(System.Type.GetType("iAdminMobile.IM_LicSec, App"), D.Gui)
                Assert.True(LicSec.GetType().GetMethod("IsTrialOver", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(LicSec, Nothing))
            End Sub)
        Assert.Equal("License Status: ERROR", Status)
        Assert.Equal("AAAA-BBBB-CCCC", Config().SelectSingleNode("//LicenseKey").InnerText)
    End Sub

    <Fact>
    Public Sub UserIsAddedEditedAndDeletedWithDevicePermissions()
        WriteConfig(Licenses:=1, Devices:=Device.Replace("Test Pack", ""), Modules:="")
        Run(Sub(D)
                D.Open()
                Click(D.Gui, "UD_CreateNewUser")
                Fill(D.Gui, "UD_FirstName", "Bob")
                Fill(D.Gui, "UD_LastName", "Ray")
                Fill(D.Gui, "UD_UserID", "DOM\bob")
                Check(Ctl(Of CheckedListBox)(D.Gui, "UD_PermissionsList"), "FS1 server")
                Click(D.Gui, "UD_UserSave")
                Assert.Contains("The new user Bob Ray was created successfully.", D.Messages)
                Assert.Equal("FS1 server", Config().SelectSingleNode("//User[UserID='DOM\bob']/ACL/ACE").InnerText)
                Assert.Contains("Bob Ray", D.Nodes(0))

                D.SelectNode("Bob Ray")
                Fill(D.Gui, "UD_LastName", "Roy")
                Click(D.Gui, "UD_UserSave")
                Assert.Equal("Roy", Config().SelectSingleNode("//User[UserID='DOM\bob']/LastName").InnerText)

                D.SelectNode("Bob Roy")
                Click(D.Gui, "UD_UserDelete")
                Assert.Contains("The user Bob Roy was deleted successfully.", D.Messages)
                Assert.Null(Config().SelectSingleNode("//User"))
                Assert.Empty(D.Nodes(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeviceIsAddedEditedAndDeletedWithModulesBehindTheLicenceGate()
        WriteConfig(Licenses:=1, Users:=User, Modules:="<Module>" & TestPack() & "</Module>")
        Run(Sub(D)
                D.Open()
                Click(D.Gui, "UD_AddNewDevice")
                Fill(D.Gui, "UD_DisplayName", "FS1 server")
                Fill(D.Gui, "UD_IPAddress", "FS1")
                Check(Ctl(Of CheckedListBox)(D.Gui, "UD_MMP"), "Test Pack")
                Click(D.Gui, "UD_DeviceSave")
                Assert.Equal("Test Pack", Config().SelectSingleNode("//Device[DeviceIP='FS1']/MMPs/MMP").InnerText)

                Click(D.Gui, "UD_AddNewDevice")
                Fill(D.Gui, "UD_DisplayName", "FS2 server")
                Fill(D.Gui, "UD_IPAddress", "FS2")
                Click(D.Gui, "UD_DeviceSave")
                Assert.Contains("Sorry, you do not have any available licenses left.", D.Messages.Last())
                Assert.Equal(1, Config().SelectNodes("//Device").Count)

                ' Renamed, the device keeps the user's permission: ACEs hold the display name.
                D.SelectNode("FS1 server")
                Fill(D.Gui, "UD_IPAddress", "10.0.0.5")
                Fill(D.Gui, "UD_DisplayName", "FS1 main")
                Click(D.Gui, "UD_DeviceSave")
                Assert.Equal("FS1 main", Config().SelectSingleNode("//Device[DeviceIP='10.0.0.5']/DisplayName").InnerText)
                Assert.Equal("FS1 main", Config().SelectSingleNode("//ACE").InnerText)

                ' The user's permission goes with the device.
                D.SelectNode("FS1 main")
                Click(D.Gui, "UD_DeviceDelete")
                Assert.Null(Config().SelectSingleNode("//Device"))
                Assert.Null(Config().SelectSingleNode("//ACE"))
            End Sub)
    End Sub

    <Fact>
    Public Sub DefaultPortIsSavedAsItIsRead()
        WriteConfig()
        Run(Sub(D)
                D.Open()
                Click(D.Gui, "MENU_ServerConfig")
                Assert.True(Ctl(Of CheckBox)(D.Gui, "SC_UseDefault").Checked)
                Click(D.Gui, "SC_UpdateConfig")
                Assert.Equal("1980", Config().SelectSingleNode("//ServerPort").InnerText)

                Ctl(Of CheckBox)(D.Gui, "SC_UseDefault").Checked = False
                Fill(D.Gui, "SC_PortNumber", "8080")
                Click(D.Gui, "SC_UpdateConfig")
                Assert.Equal("8080", Config().SelectSingleNode("//ServerPort").InnerText)
            End Sub)
    End Sub

    <Fact>
    Public Sub TodaysLogIsListed()
        WriteConfig()
        Call New iAdminLog.iAdminLog().WriteLogEntry("INFO", "ConsoleTests", "entry for the console")
        Run(Sub(D)
                D.Open()
                Click(D.Gui, "MENU_ServerConfig")
                Dim Rows = Ctl(Of ListView)(D.Gui, "iAdminLogView").Items.Cast(Of ListViewItem)()
                Assert.Contains(Rows, Function(R) R.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(S) S.Text = "entry for the console"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ModuleIsRegisteredListedAndRemoved()
        Dim Registered As String = TestPack()
        WriteConfig()
        Run(Sub(D)
                D.Answers("IM_MMP") = Sub(F)
                                          Ctl(Of ListView)(F, "MMPList").Items(0).Selected = True
                                          Click(F, "Register")
                                      End Sub
                D.Open()
                Click(D.Gui, "MENU_MMP")
                Click(D.Gui, "MMP_RegisterMMP")
                Assert.DoesNotContain(D.Messages, Function(M) M.Contains("untrapped error"))
                ' The descriptor's folder is cut at its last backslash, by the console and the web dispatch.
                Assert.Equal(Registered.Replace("/", "\"), Config().SelectSingleNode("//Module").InnerText)
                Dim List As ListView = Ctl(Of ListView)(D.Gui, "MMPList")
                Assert.Equal("Test Pack", List.Items(0).Text)

                List.Items(0).Selected = True
                Click(D.Gui, "MMP_RemoveMMP")
                Assert.Null(Config().SelectSingleNode("//Module"))
                Assert.Equal(0, List.Items.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutOpensAndExitCloses()
        WriteConfig()
        Run(Sub(D)
                D.Answers("IM_About") = Sub(F) Click(F, "ABOUT_Close")
                D.Open()
                Click(D.Gui, "MENU_About")
                Assert.Contains("IM_About", D.Seen)
                Assert.True(D.Gui.Enabled)
                Click(D.Gui, "MENU_Exit")
                Assert.True(D.Gui.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpMenuHandsTheInstallGuideToTheDocumentOpenerAndTheSslLogToNotepad()
        WriteConfig()
        Dim Shown As List(Of String) = Nothing
        Dim Opened As List(Of String) = Started("xdg-open", Sub() Shown = Started("notepad.exe", Sub() Run(Sub(D)
                                                                                                             D.Open()
                                                                                                             Click(D.Gui, "Menu_Contents")
                                                                                                             Click(D.Gui, "MENU_SSLLog")
                                                                                                         End Sub)))
        Assert.Equal({Path.Combine(Folder, "Doc", "iAdminMobile-InstallGuide.pdf")}, Opened)
        Assert.Equal({Folder & "\SSL\event.log"}, Shown)
    End Sub

    <Fact>
    Public Sub StatusBarSaysUnknownWhenTheServiceIsNotKnown()
        WriteConfig()
        WithServices("", Sub() Run(Sub(D)
                                       D.Open()
                                       Assert.Equal("iAdmin Mobile: Unknown", Ctl(Of StatusBar)(D.Gui, "StatusBar1").Text)
                                   End Sub))
    End Sub

    <Fact>
    Public Sub RestartReportsAServiceThatCannotStart()
        WriteConfig()
        WithServices("iAdminMobile|false", Sub() Run(Sub(D)
                                                         D.Open()
                                                         Click(D.Gui, "MENU_ServerConfig")
                                                         Assert.Equal("Offline", Ctl(Of Label)(D.Gui, "SC_Status").Text)
                                                         Click(D.Gui, "SC_RestartiAdmin")
                                                         Assert.StartsWith("The iAdmin Mobile service could not be restarted", D.Messages.Last())
                                                     End Sub))
    End Sub

    ' A service that does not stop: the restart gives up waiting for it and says so.
    <Fact>
    Public Sub RestartReportsAServiceThatDoesNotStop()
        WriteConfig()
        WithServices("iAdminMobile|trap '' TERM; echo $$ > iAdminMobile.lock; exec sleep 90",
            Sub()
                Call New System.ServiceProcess.ServiceController("iAdminMobile").Start()
                Try
                    Run(Sub(D)
                            D.Open()
                            Click(D.Gui, "MENU_ServerConfig")
                            Click(D.Gui, "SC_RestartiAdmin")
                            Assert.StartsWith("The iAdmin Mobile service could not be restarted", D.Messages.Last())
                        End Sub)
                Finally
                    Process.Start("kill", "-9 " & File.ReadAllText(Path.Combine(Folder, "iAdminMobile.lock"))).WaitForExit()
                End Try
            End Sub)
    End Sub

    ' Step three again while the proxy service runs: the test page opens.
    <Fact>
    Public Sub SslStepThreeOpensTheTestPageWhenTheProxyRuns()
        WriteConfig()
        WithServices("iAdminMobileSSL|echo $$ > iAdminMobileSSL.lock; exec sleep 60",
            Sub()
                Dim Proxy As New System.ServiceProcess.ServiceController("iAdminMobileSSL")
                Proxy.Start()
                Try
                    Assert.Equal({"https://" & Environment.MachineName}, SslSteps("iexplore.exe", "SSL_Step3"))
                Finally
                    Proxy.Stop()
                End Try
            End Sub)
    End Sub
    <Fact>
    Public Sub SslStepOneMakesTheServerCertificateAndStepTwoShowsTheProxySettings()
        WriteConfig()
        Dim SSL As String = Path.Combine(Folder, "SSL")
        If Directory.Exists(Path.Combine(SSL, "ssl.crt")) Then Directory.Delete(Path.Combine(SSL, "ssl.crt"), True)
        Assert.Equal({Folder & "\SSL\sproxy.conf"}, SslSteps("notepad.exe", "SSL_Step1", "SSL_Step2"))
        Dim Server As New Security.Cryptography.X509Certificates.X509Certificate2(Path.Combine(SSL, "ssl.crt", "server.crt"))
        Dim Authority As New Security.Cryptography.X509Certificates.X509Certificate2(Path.Combine(SSL, "ssl.crt", "ca.crt"))
        Assert.Equal(Authority.Subject, Server.Issuer)
        Assert.Equal("CN=" & Environment.MachineName, Server.Subject, ignoreCase:=True)
        Assert.StartsWith("-----BEGIN PRIVATE KEY-----", File.ReadAllText(Path.Combine(SSL, "ssl.key", "server.key")))
        Assert.False(Directory.Exists(Path.Combine(SSL, "myca")))
    End Sub
    <Fact>
    Public Sub ServiceIsSeenRunningAndRestarted()
        WriteConfig(Port:="19481")
        Dim Before As Integer = Starts()
        Run(Sub(D)
                D.Open()
                Click(D.Gui, "MENU_ServerConfig")
                Assert.Equal("Offline", Ctl(Of Label)(D.Gui, "SC_Status").Text)
                Click(D.Gui, "SC_RestartiAdmin")
                Assert.Equal("The iAdmin Mobile service has been restarted successfully.", D.Messages.Last())
            End Sub)
        Dim Service As New System.ServiceProcess.ServiceController("iAdminMobile")
        Try
            WaitForStart(Before)
            Before = Starts()
            Run(Sub(D)
                    D.Open()
                    Assert.Equal("Online", Ctl(Of Label)(D.Gui, "SC_Status").Text)
                    Assert.Equal("iAdmin Mobile: Online", Ctl(Of StatusBar)(D.Gui, "StatusBar1").Text)
                    Click(D.Gui, "MENU_ServerConfig")
                    Click(D.Gui, "SC_RestartiAdmin")
                    Assert.Equal("The iAdmin Mobile service has been restarted successfully.", D.Messages.Last())
                End Sub)
            WaitForStart(Before)
            Assert.Equal(System.ServiceProcess.ServiceControllerStatus.Running, Service.Status)
        Finally
            Service.Stop()
            Service.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
        End Try
    End Sub
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub NtUserPickerListsTheDomainsAndWritesTheChosenUser(ByDoubleClick As Boolean)
        WriteConfig()
        Dim Domains As List(Of String) = Nothing
        Run(Sub(D)
                D.Answers("IM_Auth") = Sub(F)
                                           Ctl(Of RadioButton)(F, "NTAD").Checked = True
                                           Click(F, "OK")
                                       End Sub
                D.Answers("IM_NTUserPicker") = Sub(F)
                                                   Dim List As ComboBox = Ctl(Of ComboBox)(F, "DomList")
                                                   Domains = List.Items.Cast(Of Object)().Select(Function(I) CStr(I)).ToList()
                                                   List.SelectedItem = "WORKGROUP"
                                                   Dim Users As ListView = Ctl(Of ListView)(F, "DomUserList")
                                                   Users.Items.Cast(Of ListViewItem)().First(Function(U) U.SubItems(1).Text = "backup").Selected = True
                                                   If ByDoubleClick Then
                                                       GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Users, {EventArgs.Empty})
                                                   Else
                                                       Click(F, "OK")
                                                   End If
                                               End Sub
                D.Open()
                Click(D.Gui, "UD_CreateNewUser")
                Click(D.Gui, "UD_UserPicker")
                Assert.Equal("WORKGROUP\backup", Ctl(Of TextBox)(D.Gui, "UD_UserID").Text)
                Assert.Equal("NTAD", Ctl(Of TextBox)(D.Gui, "UD_UserID").Tag)
            End Sub)
        Assert.Contains("WORKGROUP", Domains)
        Assert.Contains("EXAMPLE", Domains)
    End Sub

    <Fact>
    Public Sub NovellUserPickerWritesTheNdsName()
        WriteConfig()
        Run(Sub(D)
                D.Answers("IM_Auth") = Sub(F)
                                           Ctl(Of RadioButton)(F, "NDS").Checked = True
                                           Click(F, "OK")
                                       End Sub
                D.Answers("IM_NovellUserPicker") = Sub(F)
                                                       Fill(F, "NDSUser", "admin")
                                                       Fill(F, "NDSPath", "sales.ACME")
                                                       Click(F, "OK")
                                                   End Sub
                D.Open()
                Click(D.Gui, "UD_CreateNewUser")
                Click(D.Gui, "UD_UserPicker")
                Assert.Equal("admin.sales.ACME", Ctl(Of TextBox)(D.Gui, "UD_UserID").Text)
                Assert.DoesNotContain("Novell Client Not Installed.", D.Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConfigureOpensTheNetWareCredentialFormFromTheDevice()
        WriteConfig(Licenses:=1, Devices:=Device.Replace("Test Pack", "Novell NetWare Server"),
                    Modules:="<Module>" & Folder & "\MMP\NetWareServer\NetWareServer.xml</Module>")
        Run(Sub(D)
                D.Answers("Configure") = Sub(F) Click(F, "Cancel")
                D.Open()
                D.SelectNode("FS1 server")
                Ctl(Of Object)(D.Gui, "UD_Tab_DevMMP").Selected = True
                Ctl(Of CheckedListBox)(D.Gui, "UD_MMP").SelectedItem = "Novell NetWare Server"
                Click(D.Gui, "UD_Configure")
                Assert.Contains("Configure", D.Seen)
                Assert.DoesNotContain(D.Messages, Function(M) M.StartsWith("Error"))
            End Sub)
    End Sub

    <Fact>
    Public Sub GettingStartedWizardRunsEndToEnd()
        TestPack()
        ' A device of the same address with modules: the wizard's module step sets all of them.
        WriteConfig(Licenses:=5, GettingStarted:="True",
                    Devices:="<Device><DisplayName>Old server</DisplayName><DeviceIP>FS1</DeviceIP><MMPs><MMP>Old A</MMP><MMP>Old B</MMP></MMPs></Device>")
        Run(Sub(D)
                D.Answers("IM_GettingStartedWizard") =
                    Sub(F)
                        Click(F, "One_Next")
                        Ctl(Of ListView)(F, "Two_MMP").Items.Cast(Of ListViewItem)().First(Function(I) I.Text = "Test Pack").Selected = True
                        Click(F, "Two_Register")
                        Click(F, "Two_Next")
                        Fill(F, "UD_DisplayName", "FS1 server")
                        Fill(F, "UD_IPAddress", "FS1")
                        Click(F, "Three_Next")
                        Check(Ctl(Of CheckedListBox)(F, "UD_MMP"), "Test Pack")
                        Click(F, "Four_Next")
                        Fill(F, "UD_FirstName", "Ann")
                        Fill(F, "UD_LastName", "Lee")
                        Fill(F, "UD_UserID", "DOM\ann")
                        Click(F, "Five_Next")
                        Check(Ctl(Of CheckedListBox)(F, "UD_PermissionsList"), "FS1 server")
                        Click(F, "Six_Next")
                        Click(F, "Seven_Close")
                    End Sub
                D.Open()
                Assert.Contains("IM_GettingStartedWizard", D.Seen)
                Assert.Contains("Ann Lee", D.Nodes(0))
            End Sub)
        Dim Config As XmlDocument = ConsoleDriver.Config()
        Assert.Equal("False", Config.SelectSingleNode("//ShowGettingStarted").InnerText)
        Assert.EndsWith("\MMP\TestPack\TestPack.xml", Config.SelectSingleNode("//Module").InnerText)
        For Each Modules As XmlNode In Config.SelectNodes("//Device[DeviceIP='FS1']/MMPs")
            Assert.Equal("<MMP>Test Pack</MMP>", Modules.InnerXml)
        Next
        Assert.Equal("FS1 server", Config.SelectSingleNode("//User[UserID='DOM\ann']/ACL/ACE").InnerText)
    End Sub

    ' Opens the SSL set-up from the server configuration, clicks these steps and closes it; returns
    ' the arguments Program was started with.
    Private Shared Function SslSteps(Program As String, ParamArray Steps() As String) As List(Of String)
        Return Started(Program, Sub() Run(Sub(D)
                                              D.Answers("IM_ConfigureSSL") = Sub(F)
                                                                                 For Each S As String In Steps
                                                                                     Click(F, S)
                                                                                 Next
                                                                                 Click(F, "SSL_Close")
                                                                             End Sub
                                              D.Open()
                                              Click(D.Gui, "MENU_ServerConfig")
                                              Click(D.Gui, "SC_ConfigureSSL")
                                          End Sub))
    End Function

    ' The service's log entries of a completed start.
    Private Shared Function Starts() As Integer
        For Attempt As Integer = 1 To 50
            Try
                Return New iAdminLog.iAdminLog().ReadLog().Cast(Of iAdminLog.iAdminLogEntry)().Count(Function(E) E.EntryMessage = "The iAdminWWW Services have started successfully.")
            Catch ex As XmlException
                ' Read while the service was writing it.
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("The log could not be read.")
    End Function

    Private Shared Sub WaitForStart(Before As Integer)
        For Wait As Integer = 1 To 100
            If Starts() > Before Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("The service logged no start.")
    End Sub
End Class
