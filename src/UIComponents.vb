Namespace ASP
    ''' <summary>~/UIComponents/Alerts.ascx, with the settings that the master gives it.</summary>
    Public Class uicomponents_alerts_ascx
        Inherits UserControl

        Public Property CurrentModule As String
        Public Property DisableChat As Boolean
        Public Property DisableSessionCheck As Boolean
    End Class

    ''' <summary>~/UIComponents/ToolBar.ascx, with the settings that the master gives it.</summary>
    Public Class uicomponents_toolbar_ascx
        Inherits UserControl

        Public Property Autohide As Boolean
        Public Property ShowCaption As Boolean
    End Class
End Namespace
