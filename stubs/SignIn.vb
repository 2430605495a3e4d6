' Stand-in for the sign-in of the wider system, which is outside this code. It stores the user code it
' is given in Session("UserCode") and returns the visitor to ReturnUrl; it checks no password.
' GET SignIn.axd?ReturnUrl=... shows a form that asks for the user code.
Imports System.Web
Imports System.Web.SessionState

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "~/EMR/DiabeticPassportSettings.aspx")
        If Len(context.Request("UserCode")) > 0 Then
            context.Session("UserCode") = context.Request("UserCode")
            context.Response.Redirect(returnUrl, False)
        Else
            context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""get"">User code <input name=""UserCode"" autofocus>" &
                                   "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """> <button>Sign in</button></form></body></html>")
        End If
    End Sub
End Class
