Imports System.Configuration
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction
        Private Shared ReadOnly _logLock As New Object

        ''' <summary>
        ''' Sends a request without a signed-in user to the sign-in page, which comes back to this URL.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserName") Is Nothing Then
                context.Response.Redirect("~/SignIn.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>
        ''' Runs the script in the browser after a full or a partial postback: as a client-script block when
        ''' isClientBlock is True, else as a startup script.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal isClientBlock As Boolean)
            RegisterScript(page, script, True, isClientBlock)
        End Sub

        ''' <summary>
        ''' RunScript for the page that handles the current request.
        ''' </summary>
        Public Sub RunScript(ByVal script As String, ByVal addScriptTags As Boolean, ByVal isClientBlock As Boolean)
            RegisterScript(CType(HttpContext.Current.Handler, Page), script, addScriptTags, isClientBlock)
        End Sub

        Private Sub RegisterScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean, ByVal isClientBlock As Boolean)
            If isClientBlock Then
                ScriptManager.RegisterClientScriptBlock(page, page.GetType(), script, script, addScriptTags)
            Else
                ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, addScriptTags)
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message, the exception and the further details that are not empty to the
        ''' log file that web.config names (LogFile, relative to the application's folder).
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal firstDetail As String, ByVal secondDetail As String)
            Dim entry As New StringBuilder()
            entry.AppendLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message)
            If ex IsNot Nothing Then
                entry.AppendLine(ex.GetType().FullName & ": " & ex.Message)
                entry.AppendLine(ex.StackTrace)
            End If
            For Each detail As String In {firstDetail, secondDetail}
                If Not String.IsNullOrEmpty(detail) Then entry.AppendLine(detail)
            Next
            Dim logPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            SyncLock _logLock
                Directory.CreateDirectory(Path.GetDirectoryName(logPath))
                File.AppendAllText(logPath, entry.ToString())
            End SyncLock
        End Sub
    End Class
End Namespace
