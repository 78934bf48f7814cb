Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction

        'Sends a request whose session has no signed-in user to the sign-in page, with the way back
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If "" & context.Session("UserCode") = "" Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute("~/Login.aspx") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        'Appends the message and the exception to the error log named by the ErrorLogFile setting
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal pageName As String)
            Dim logFile As String = Hosting.HostingEnvironment.MapPath(ConfigurationManager.AppSettings("ErrorLogFile"))
            File.AppendAllText(logFile, Date.Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & userCode & " " & pageName & " " & message & vbCrLf & ex.ToString() & vbCrLf)
        End Sub

        'Exact parse of a date text in the given format; False and no date when the text does not fit
        Public Function ConvertToDate(ByVal value As String, ByRef result As DateTime, ByVal format As String) As Boolean
            Return DateTime.TryParseExact(value, format, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result)
        End Function
    End Class
End Namespace
