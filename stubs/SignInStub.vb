Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Stand-in for the program's sign-in, which is not part of these files. At ~/SignIn.aspx it takes a user
''' name, keeps it in the session as the signed-in user, and goes back to ReturnUrl; without a name it signs
''' nobody in and shows a form that asks for one.
''' </summary>
Public Class SignInStub
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userName As String = context.Request("UserName")
        Dim returnUrl As String = context.Request("ReturnUrl")
        If String.IsNullOrEmpty(returnUrl) Then returnUrl = "~/Laundry/UserGroupwiseDashboardSettings.aspx"
        If Not String.IsNullOrEmpty(userName) Then
            context.Session("UserName") = userName
            context.Response.Redirect(returnUrl)
        Else
            context.Response.ContentType = "text/html"
            context.Response.Write("<html><body><form method=""get"">User name <input name=""UserName"" />" &
                "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
                "<input type=""submit"" value=""Sign in"" /></form></body></html>")
        End If
    End Sub
End Class
