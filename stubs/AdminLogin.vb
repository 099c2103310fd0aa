' Stand-in for the admin sign-in (AdminPanel/login.aspx), which is not part of this page: a plain
' form checked against the Web.config settings AdminUserName and AdminPassword. A match sets
' Session("IsAdminUser") = "yes", as CompanyAdmins.aspx expects, and opens that page.
Public Class AdminLogin
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim message As String = ""
        If context.Request.HttpMethod = "POST" Then
            If context.Request.Form("UserName") = ConfigurationManager.AppSettings("AdminUserName") AndAlso
               context.Request.Form("Password") = ConfigurationManager.AppSettings("AdminPassword") Then
                context.Session("IsAdminUser") = "yes"
                context.Response.Redirect("CompanyAdmins.aspx")
            End If
            message = "<p>Wrong user name or password.</p>"
        End If
        context.Response.Write("<html><head><title>Sign in</title></head><body><form method=""post"">" & message &
                               "User Name <input name=""UserName"" /> Password <input type=""password"" name=""Password"" /> " &
                               "<input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub
End Class
