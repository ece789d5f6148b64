''' <summary>
''' Code-behind of ~/TV/DisplaySystem.master: the controls that the compiled master assigns as it
''' builds its tree.
''' </summary>
Public Class DisplaySystem_DisplaySystem
    Inherits MasterPage

    Protected titName As HtmlTitle
    Protected head1 As HtmlHead
    Protected head As ContentPlaceHolder
    Protected alert1 As ASP.uicomponents_alerts_ascx
    Protected lblHospital As HtmlGenericControl
    Protected lblHospitalAddress As HtmlGenericControl
    Protected ToolBar1 As ASP.uicomponents_toolbar_ascx
    Protected ContentPlaceHolder1 As ContentPlaceHolder
End Class
