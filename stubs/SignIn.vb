' Stand-in for the larger program's sign-in, which is not part of this page. It takes a user code and a hospital
' code (from the form below or the query string), puts them in the session and returns to ReturnUrl. It checks
' no password.
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        If Not String.IsNullOrEmpty(request("UserCode")) Then
            context.Session("UserCode") = request("UserCode")
            context.Session("HoCode") = request("HoCode")
            context.Response.Redirect(If(request("ReturnUrl"), "~/"))
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<label>User code <input name=""UserCode"" /></label> <label>Hospital code <input name=""HoCode"" /></label>" &
            "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(request("ReturnUrl")) & """ />" &
            "<input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
