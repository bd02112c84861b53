Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

''' <summary>Helpers the pages share: the session check, scripts for the browser, the log file and dates.</summary>
Public Class GenFunction

    ''' <summary>Sends a request with no signed-in user to the sign-in page (SignInUrl in web.config), which
    ''' comes back to this address.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserCode") Is Nothing Then
            context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    ''' <summary>Runs the script in the browser after a full or a partial postback; addScriptTag wraps it in
    ''' $(document).ready.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            script = "$(document).ready(function() {   " & script & "});"
        End If
        ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
    End Sub

    ''' <summary>Appends the message and the exception to the day's file in the log folder (LogFolder in
    ''' web.config).</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal source As String)
        Dim folder As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFolder"))
        Directory.CreateDirectory(folder)
        File.AppendAllText(Path.Combine(folder, "Error" & Date.Now.ToString("yyyyMMdd") & ".log"),
            Date.Now.ToString("yyyy-MM-dd HH:mm:ss ") & message & " " & userCode & " " & source & Environment.NewLine & ex.ToString() & Environment.NewLine)
    End Sub

    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Parses text in exactly that format; says whether it could.</summary>
    Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
    End Function

End Class
