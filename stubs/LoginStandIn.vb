' Stand-in for the hospital system's sign-in page, which is not part of this project and is not
' rebuilt: it signs in whoever it is told to. It puts UserCode, UserName, HoCode and DoCode from the
' request into the session and sends the visitor on to ReturnUrl; without a UserCode it shows a form
' that asks for them.
Imports System.Web
Imports System.Web.SessionState

Public Class LoginStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        Dim keys As String() = {"UserCode", "UserName", "HoCode", "DoCode"}
        If String.IsNullOrEmpty(request("UserCode")) Then
            context.Response.ContentType = "text/html"
            context.Response.Write("<html><body><form method='get'><h3>Sign in (stand-in)</h3>")
            For Each sKey As String In keys
                context.Response.Write("<p>" & sKey & " <input name='" & sKey & "' /></p>")
            Next
            context.Response.Write("<input type='hidden' name='ReturnUrl' value='" & HttpUtility.HtmlAttributeEncode(request("ReturnUrl")) & "' /><input type='submit' value='Sign in' /></form></body></html>")
            Return
        End If
        For Each sKey As String In keys
            context.Session(sKey) = request(sKey)
        Next
        context.Response.Redirect(If(String.IsNullOrEmpty(request("ReturnUrl")), "~/", request("ReturnUrl")), False)
    End Sub
End Class
