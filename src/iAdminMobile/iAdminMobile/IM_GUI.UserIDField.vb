' Declares the IM_GUI form's user ID text box as a public field, so any code holding the form can
' read or change its entry.
Imports System.data.oledb
Imports System.ServiceProcess
Imports System.Data.SQLClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Math
Imports Microsoft.Win32
Imports System.Security.Principal

Imports iAdminSharedCode
Imports iAdminMobileClass


Namespace iAdminMobile
Partial Public Class IM_GUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods in this class attach to the box's events with Handles clauses.
    ''' </summary>
    Public WithEvents UD_UserID As System.Windows.Forms.TextBox
End Class
End Namespace
