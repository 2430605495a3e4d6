Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.Hosting

Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>
    ''' What every page of the system calls: the session check and the error log.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Sends a visitor whose session holds no user code to the sign-in page (appSettings
        ''' "SignInUrl"), which returns to this request's address, and ends the request.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If Len(context.Session("UserCode")) = 0 Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message, the two other values and the exception to the log file
        ''' (appSettings "LogFile").
        ''' </summary>
        Public Sub AddToLogFile(ByVal Message As String, ByVal ex As Exception, ByVal Value1 As String, ByVal Value2 As String)
            File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile")),
                               DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Message & " " & Value1 & " " & Value2 & vbCrLf & ex.ToString() & vbCrLf)
        End Sub

    End Class

End Namespace
