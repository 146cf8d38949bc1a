' Stand-in for the hospital system's sign-in page (~/Login.aspx), not the real sign-in: it asks
' for a user code, checks nothing, puts the code in the session as UserCode and returns to the
' page in ReturnUrl.
Public Class Login
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request.QueryString("ReturnUrl"), "")
        If Not returnUrl.StartsWith("/") Then returnUrl = "/"
        If context.Request.HttpMethod = "POST" AndAlso context.Request.Form("UserCode") <> "" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<label>User code <input name=""UserCode"" autofocus /></label> <input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub
End Class
