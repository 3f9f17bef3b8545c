Option Strict Off
Imports iAdminMMP
''' <summary>
''' Serves every request as raw HTML written straight to the response, with no server controls. It
''' shows a login form, then a server list for the user whose links come back here with MMP, Action
''' and Args in the query string. Requests for anything other than the IAM screens go to
''' iAdminMMP.MMP. The logged-on user name passes between requests only in the protected iAdmin_Auth
''' cookie.
''' </summary>
Public Class IAM
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Every call into the back end goes through this instance, and a new one is created with each
    ''' page object.
    ''' </summary>
    Dim iAdminMMP As New iAdminMMP.MMP


    ''' <summary>
    ''' Reads MMP, Action and Args from both the query string and the posted form, then either
    ''' handles the IAM screens itself or passes an authenticated request to the MMP handler.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim MMPName, Action, Args As String
        Dim MMPNameF, ActionF, ArgsF As String
        Dim Authenticated As String

        Dim NVC As System.Collections.Specialized.NameValueCollection

        ' Query string values win later on; the form values are used only when the query string
        ' has no MMP.
        MMPName = Request.QueryString("MMP")
        Action = Request.QueryString("Action")
        Args = Request.QueryString("Args")

        ' The whole posted form is kept so it can be handed on to IAM_MMP_Handler unchanged.
        NVC = Request.Form

        MMPNameF = Request.Form("MMP")
        ActionF = Request.Form("Action")
        ArgsF = Request.Form("Args")

        Try

            ' And binds tighter than Or, so this reads MMPName = "IAM" Or MMPNameF = "IAM" Or
            ' (both empty). In VB a missing key (Nothing) equals "", so a bare IAM.aspx request
            ' lands here, while ?MMP=DNS gives False and goes to the handler branch.
            If MMPName = "IAM" Or MMPNameF = "IAM" Or MMPName = "" And MMPNameF = "" Then

                ' Only the query string's Action is examined here. A missing Action compares equal
                ' to "" and takes that case, and any other value writes nothing.
                Select Case Action
                    Case "Auth"
                        Dim user As String
                        Dim pass As String

                        ' These field names match the inputs in IAM_DISP_Main's login form.
                        user = Request.Form("UserName")
                        pass = Request.Form("Password")

                        'first time login
                        Authenticated = iAdminMMP.IAM_AuthenticateUser(user, pass, "")

                        ' Only the exact string "True" counts as success. Any other result text is
                        ' sent to the browser as it is, so the back end's message serves as the
                        ' error page.
                        Select Case Authenticated
                            Case "True"
                                ' The cookie holds only the user name, encrypted and signed by
                                ' MachineKey.Protect under the purpose "iAdmin_Auth" and then made
                                ' URL-safe. IAM_AuthUser must use the same purpose string to read
                                ' it back. If(user, "") keeps a missing form field from reaching
                                ' GetBytes as Nothing.
                                Dim iAdminAuth As New System.Web.HttpCookie("iAdmin_Auth", System.Web.HttpServerUtility.UrlTokenEncode(System.Web.Security.MachineKey.Protect(System.Text.Encoding.UTF8.GetBytes(If(user, "")), "iAdmin_Auth")))

                                Response.AppendCookie(iAdminAuth)

                                Response.Write(IAM_DISP_ServerList(iAdminMMP.IAM_List(user), user))

                            Case Else
                                Response.Write(Authenticated)
                        End Select

                    Case "List"

                        'Redisplay server list if asked to refresh.. it asks on every click
                        Dim iAdminUser As String

                        ' Nothing means there is no valid cookie, so the login form is shown
                        ' instead of the list.
                        iAdminUser = IAM_AuthUser()

                        If iAdminUser Is Nothing Then
                            Response.Write(IAM_DISP_Main())
                            Exit Sub
                        End If

                        Response.Write(IAM_DISP_ServerList(iAdminMMP.IAM_List(iAdminUser), iAdminUser))

                    ' This takes the same path as "List" and is reached by a request with no
                    ' Action, such as a bare page load after login.
                    Case ""
                        Dim iadminuser As String

                        iadminuser = IAM_AuthUser()
                        If iadminuser Is Nothing Then
                            Response.Write(IAM_DISP_Main())
                            Exit Sub
                        End If

                        Response.Write(IAM_DISP_ServerList(iAdminMMP.IAM_List(iadminuser), iadminuser))

                End Select
            Else
                Dim iAdminUser As String

                ' Every MMP request, whether query or form based, needs a valid cookie before it
                ' reaches the handler.
                iAdminUser = IAM_AuthUser()
                If iAdminUser Is Nothing Then
                    Response.Write(IAM_DISP_Main())
                    Exit Sub
                End If

                'user authenticated
                If MMPName <> "" Then
                    ' Passes the user name recovered from the cookie, not any request value, along
                    ' with the whole posted form.
                    Response.Write(iAdminMMP.IAM_MMP_Handler(MMPName, Action, Args, NVC, iAdminUser))
                ElseIf MMPNameF <> "" Then
                    Response.Write(iAdminMMP.IAM_MMP_Handler(MMPNameF, ActionF, ArgsF, NVC, iAdminUser))
                Else
                    Response.Write("Malformed Request. Error. Please contact us at support@vendor.example")
                End If

            End If


        Catch ex As Exception
            ' Inside a Catch, Err reflects the caught exception, so its number and message appear
            ' in the page.
            Response.Write("An Error has occured: " & Err.Number & " " & Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the user name from the iAdmin_Auth cookie. It returns Nothing when the cookie is
    ''' absent or empty, is not valid URL-token text, or fails Unprotect, which throws on altered or
    ''' foreign data and is caught below. Callers treat Nothing as logged off.
    ''' </summary>
    Private Function IAM_AuthUser() As String
        Dim cookie As System.Web.HttpCookie = Request.Cookies("iAdmin_Auth")
        If cookie Is Nothing OrElse String.IsNullOrEmpty(cookie.Value) Then Return Nothing
        Try
            Dim data As Byte() = System.Web.HttpServerUtility.UrlTokenDecode(cookie.Value)
            If data Is Nothing Then Return Nothing
            Return System.Text.Encoding.UTF8.GetString(System.Web.Security.MachineKey.Unprotect(data, "iAdmin_Auth"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' There is no As clause, so under Option Strict Off this returns an Object holding the login
    ''' page string. The form posts back here with MMP=IAM and Action=Auth so that Page_Load's Auth
    ''' case picks it up.
    ''' </summary>
    Function IAM_DISP_Main()
        IAM_DISP_Main = "<html>" & _
            "<body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
            "<form method='POST' action='IAM.aspx?MMP=IAM&Action=Auth'>" & _
            "<table border='0' width='237' id='table1' height='185' cellspacing='0' cellpadding='0'>" & _
            "<tr>" & _
            "<td height='1' width='233' colspan='2'><p align='center'><br><img border='0' src='iAdminLogo.gif' width='200' height='37'><br>" & _
            "<font size='1'>&nbsp;</font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='237' height='15' valign='top' colspan='2'><font size='2'>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; User Name:<br></font><font face='Arial'>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type='text' name='UserName' size='15'></font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='237' height='14' colspan='2'><font size='2'>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Password:<br></font><font face='Arial'>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type='password' name='Password' size='15'></font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='48' height='26'></td>" & _
            "<td width='189' height='26'><input type='submit' value='Login' name='btnLogin' tabindex='2'>&nbsp;</td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td height='1' width='48'><font size='1'>&nbsp;</font></td>" & _
            "<td height='1' width='189' valign='bottom'><font size='1'>&nbsp;</font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td height='1' width='48'><font size='2'>&nbsp; <a href='default.asp'> </a><br>&nbsp; " & _
            "</font><a href='default.asp'><font size='2'> " & _
            "</font></a></td>" & _
            "<td height='1' width='189' valign='bottom'><p align='right'><i><font size='1'>Contoso Labs - Version 3.6&nbsp; " & _
            "</font></i></td>" & _
            "</tr>" & _
            "</table>" & _
            "</form>" & _
            "</body>" & _
            "</html>"
    End Function

    ''' <summary>
    ''' Data is a list of servers separated by "@". Each is a "~"-separated record: a name, a second
    ''' field shown in parentheses and passed on as Args, then any number of MMP names. For
    ''' "S1~X~DNS~Web" it prints "S1 (X)" with links DNS and Web, each pointing to
    ''' IAM.aspx?MMP=&lt;name&gt;&amp;Action=Default&amp;Args=X.
    ''' </summary>
    Function IAM_DISP_ServerList(ByVal Data As String, ByVal LoggedOnAs As String)
        Dim server As String
        Dim Servers() As String
        Dim ServerFields() As String
        Servers = Split(Data, "@")
        Dim i As Integer

        i = 0

        Dim mainEndData As String


        Try
            mainEndData = "<html>" & _
               "<body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
               "<table border='0' width='204' id='table1' height='135'>" & _
               "<tr>" & _
               "<td height='23' width='198' colspan='2'><p align='left'><font size='1'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></font></td>" & _
               "</tr>"

            ' An empty Data still splits into one empty entry, and its ServerFields(1) throws. The
            ' Catch then returns the no-servers page, which is how an empty list is reported.
            For Each server In Servers
                ServerFields = Split(server, "~")
                mainEndData = mainEndData & "<tr><td width='198' height='20' colspan='2'><b><font size='2'>" & ServerFields(0) & " (" & ServerFields(1) & ")" & "</font></b></td></tr>"

                ' With only a name and a second field, UBound is 1 and the loop body is skipped,
                ' leaving a heading with no links.
                For i = 2 To UBound(ServerFields)
                    ' IAM_MMP_Icon supplies the image path for each MMP name.
                    mainEndData = mainEndData & "<tr><td width='32' height='20' align='right'><img border='0' src='" & iAdminMMP.IAM_MMP_Icon(ServerFields(i)) & "' width='16' height='16'></td><td width='162' height='20'><font size='2'><a href='IAM.aspx?MMP=" & ServerFields(i) & "&Action=Default&Args=" & ServerFields(1) & "'>" & ServerFields(i) & "</a></font></td></tr>"
                Next
            Next

            ' The footer shows the logged-on user name, HTML-encoded before it goes into the
            ' markup.
            mainEndData = mainEndData & "<tr>" & _
                "<td width='32' align='right'>&nbsp;</td>" & _
                "<td width='162'><font size='2'>&nbsp;</font></td>" & _
                "</tr>" & _
                "<tr>" & _
                "<td height='18' width='32'><font size='2'>&nbsp;</font></td>" & _
                "<td height='18' width='187' valign='bottom'><p align='right'><font size='1'><i>Logged On As: " & HttpUtility.HtmlEncode(LoggedOnAs) & "</i></font><i><font size='1'>&nbsp; " & _
                "</font></i></td>" & _
                "</tr>" & _
                "</table>" & _
                "</html>"
            IAM_DISP_ServerList = mainEndData

        Catch ex As Exception
            ' Any failure while building the list, not only a missing field, ends in this page.
            IAM_DISP_ServerList = IAM_Error_NoServers(LoggedOnAs)
        End Try


    End Function
    ''' <summary>
    ''' Returns the no-servers error page, with the user name HTML-encoded before it is placed in
    ''' the text.
    ''' </summary>
    Function IAM_Error_NoServers(ByVal UserName As String)
        IAM_Error_NoServers = "<html>" & _
            "<body topmargin='0' leftmargin='0' rightmargin='0' bottommargin='0' style='font-family: Arial'>" & _
            "<table border='0' width='229' id='table1' height='135'>" & _
            "<tr>" & _
            "<td height='23' width='223' colspan='2'><p align='left'><font size='1'><img border='0' src='iAdminLogoSm.gif' width='116' height='17' align='right'></font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='223' height='20' colspan='2'><font size='2'><b>Error</b></font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='15' height='20' align='right'>&nbsp;</td>" & _
            "<td width='204' height='20'><font size='2'>The user " & HttpUtility.HtmlEncode(UserName) & " does</font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='15' height='20' align='right'>&nbsp;</td>" & _
            "<td width='204' height='20'><font size='2'>not have any servers</font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td width='15' align='right'>&nbsp;</td>" & _
            "<td width='204'><font size='2'>assigned to it.</font></td>" & _
            "</tr>" & _
            "<tr>" & _
            "<td height='18' width='15'><font size='2'>&nbsp;</font></td>" & _
            "<td height='18' width='204' valign='bottom'><p align='right'><i><font size='1'>&nbsp; " & _
            "</font></i></td>" & _
            "</tr>" & _
            "</table>" & _
            "</html>"

    End Function

End Class
