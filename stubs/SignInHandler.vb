''' <summary>
''' Stand-in for the site's sign-in service, which is not part of this project. It checks no
''' password: it keeps the posted UserName and UserRealName fields in the session as they are
''' given, then goes on to the TV display.
''' </summary>
Public Class SignInHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        context.Session("UserName") = context.Request.Form("UserName")
        context.Session("UserRealName") = context.Request.Form("UserRealName")
        context.Response.Redirect("~/TV/Default.aspx")
    End Sub
End Class
