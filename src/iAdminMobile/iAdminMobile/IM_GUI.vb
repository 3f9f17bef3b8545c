' Defines the application's main Windows Forms window as a partial class, together with its
' start-up and tear-down. The shared Main entry point runs a message loop on a new instance, whose
' constructor builds the controls through InitializeComponent. Dispose releases the component
' container before the base form cleans up its window and child controls. The rest declares the
' form's controls as Friend WithEvents fields, so event handlers in the class can attach to them
' through Handles clauses. The controls cover tabs for users and devices, server configuration and
' MMP entries, plus a log list view, menus, a service controller and an embedded web browser.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.DirectoryServices
Imports System.Security.Cryptography

Imports iAdminLog.Action
Imports UtilityLibrary.ClientSideUtil
Imports UtilityLibrary.RightsManagement
Imports UtilityLibrary.GUIApp

Namespace iAdminMobile
Partial Public Class IM_GUI
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
    ''' <summary>
    ''' Form-level flag that is shared by every method of the partial class; as a Boolean field it
    ''' starts as False until code sets it.
    ''' </summary>
    Dim UpdateUserDevice As Boolean
    ''' <summary>
    ''' Form-level string shared across the class; as a reference field it starts as Nothing, not an
    ''' empty string, so readers must allow for Nothing before the first assignment.
    ''' </summary>
    Dim SelectedUserDevice As String
#End Region

#Region " Windows Form Designer generated code "
    ' Container for all created components
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Windows Forms and ActiveX controls such as the embedded web browser need a single-threaded
    ''' apartment on the UI thread, and this attribute sets that before any control is created.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Application.Run makes the new form the main form and blocks until it closes, so the
        ' process ends when this window is closed.
        Application.Run(New IM_GUI())
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the WithEvents controls below and
    ''' hooks their handlers; any code added here that touches a control belongs after the call, or
    ''' the field is still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is False when the call comes from the finalizer, and then managed
        ' objects must not be touched. The components container can be Nothing when no
        ' container-held component was created, hence the second check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whichever branch was taken, so the window handle and child
        ' controls are released even without a container.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents on each field means that assigning a new object to it detaches the handlers bound
    ''' through Handles clauses and reattaches them to the new instance.
    ''' </summary>
    Friend WithEvents Help_Button As System.Windows.Forms.Button
    Friend WithEvents Menu_Contents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents UD_Configure As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MMP_Link As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MENU_SSLLog As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A System.ServiceProcess.ServiceController can query the status of a Windows service and
    ''' start or stop it; its calls can throw if the service is missing or access is denied.
    ''' </summary>
    Friend WithEvents SC As System.ServiceProcess.ServiceController
    Friend WithEvents UD_PermissionsList As System.Windows.Forms.CheckedListBox
    Friend WithEvents MENU_About As System.Windows.Forms.MenuItem
    Friend WithEvents MENU_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents MENU_GettingStarted As System.Windows.Forms.MenuItem
    Friend WithEvents MENU_MMP As System.Windows.Forms.MenuItem
    Friend WithEvents MENU_ServerConfig As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Tab pages and tab controls here come from the Crownwood Magic library, not from
    ''' System.Windows.Forms, so their members and events follow that library's API.
    ''' </summary>
    Friend WithEvents IM_Tab_iAdminMobile As Crownwood.Magic.Controls.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MENU_UsersDevices As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents IM_Tab_ServerConfig As Crownwood.Magic.Controls.TabPage
    Friend WithEvents IM_Tab_MMP As Crownwood.Magic.Controls.TabPage
    Friend WithEvents MENU_iAdminMobile As System.Windows.Forms.MenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents SC_ConfigureSSL As System.Windows.Forms.Button
    Friend WithEvents UD_Licensing As System.Windows.Forms.Button
    Friend WithEvents UD_FirstName As System.Windows.Forms.TextBox
    Friend WithEvents Menu_Licensing As System.Windows.Forms.MenuItem
    Friend WithEvents UD_LastName As System.Windows.Forms.TextBox
    Friend WithEvents iAdminLogView As System.Windows.Forms.ListView
    Friend WithEvents IM_Tab_UsersDevices As Crownwood.Magic.Controls.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UD_Email As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Menu_Diagnostics As System.Windows.Forms.MenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents UD_MMP As System.Windows.Forms.CheckedListBox
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UD_DeviceDelete As System.Windows.Forms.Button
    Friend WithEvents UD_Tab_Summary As Crownwood.Magic.Controls.TabPage
    Friend WithEvents UD_Tab_UserProp As Crownwood.Magic.Controls.TabPage
    Friend WithEvents UD_Tab_DevProp As Crownwood.Magic.Controls.TabPage
    Friend WithEvents UD_Tab_DevMMP As Crownwood.Magic.Controls.TabPage
    Friend WithEvents UD_TabControl As Crownwood.Magic.Controls.TabControl
    Friend WithEvents UD_UserDelete As System.Windows.Forms.Button
    Friend WithEvents UD_Tree As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents IM_Menu_Main As Crownwood.Magic.Controls.TabControl
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UD_UserSave As System.Windows.Forms.Button
    Friend WithEvents UD_DeviceSave As System.Windows.Forms.Button
    Friend WithEvents SC_UseDefault As System.Windows.Forms.CheckBox
    Friend WithEvents SC_PortNumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Image list of icons that other controls, such as a tree or list view, can reference by index
    ''' or key.
    ''' </summary>
    Friend WithEvents Icons As System.Windows.Forms.ImageList
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents UD_UserPicker As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' ActiveX interop wrapper around the browser control; it depends on the STAThread apartment
    ''' set on Main and on a registered COM component being present at run time.
    ''' </summary>
    Friend WithEvents IM_WebBrowser As AxSHDocVw.AxWebBrowser
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents UD_AddNewDevice As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents UD_CreateNewUser As System.Windows.Forms.Button
    Friend WithEvents UD_DisplayName As System.Windows.Forms.TextBox
    Friend WithEvents UD_Tab_AssignPermissions As Crownwood.Magic.Controls.TabPage
    Friend WithEvents UD_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents UD_NumberOfUsers As System.Windows.Forms.Label
    Friend WithEvents UD_NumberOfDevices As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SC_UpdateConfig As System.Windows.Forms.Button
    Friend WithEvents SC_RestartiAdmin As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SC_LoggedOnAs As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SC_Status As System.Windows.Forms.Label
    Friend WithEvents SC_IPAddress As System.Windows.Forms.Label
    Friend WithEvents c2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents c1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MMPList As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MMP_RemoveMMP As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MMP_ConfigureMMP As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MMP_RegisterMMP As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label

#End Region

End Class
End Namespace
