' Gives the IM_GUI form a field that holds an AxActiveLock control.
Namespace iAdminMobile
Partial Public Class IM_GUI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods handle this control's events through Handles clauses.
    ''' </summary>
    Public WithEvents iAdminLock As Axactivelock1884.AxActiveLock

#End Region

End Class
End Namespace
