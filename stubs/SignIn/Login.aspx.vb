'Stand-in for the application's sign-in page (~/Login.aspx), which is not part of this project.
'It takes a user code, puts it into Session("UserCode") and returns to the page that sent the user here.
'There is no password check.
Public Class SignInStub_Login_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim returnUrl As String = "" & Request("ReturnUrl")
        If returnUrl = "" Then
            returnUrl = VirtualPathUtility.ToAbsolute("~/")
        End If
        If Request.HttpMethod = "POST" AndAlso ("" & Request.Form("UserCode")).Trim() <> "" Then
            Session("UserCode") = Request.Form("UserCode").Trim()
            Response.Redirect(returnUrl, False)
            Context.ApplicationInstance.CompleteRequest()
            Return
        End If
        Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><h1>Sign in</h1>" &
                       "<form method=""post"" action=""Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(returnUrl) & """>" &
                       "<label>User code <input type=""text"" name=""UserCode"" id=""UserCode"" /></label> " &
                       "<input type=""submit"" id=""btnSignIn"" value=""Sign in"" /></form></body></html>")
    End Sub

    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
    End Sub
End Class
