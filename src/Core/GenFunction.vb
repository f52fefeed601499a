Imports System.Globalization
Imports System.IO
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The helpers every handler of the page calls: the session check, the client scripts, the
    ''' date text in the page's "dd/MM/yyyy hh:mm tt" form and the log.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' A session that holds no UserCode or HoCode has not been signed in (or has expired). The
        ''' request then ends here as a 401 answer, so the handler that called this does not run.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session Is Nothing OrElse Convert.ToString(context.Session("UserCode")) = "" OrElse Convert.ToString(context.Session("HoCode")) = "" Then
                context.Response.Clear()
                context.Response.StatusCode = 401
                context.Response.Write("Session expired")
                context.Response.End()
            End If
        End Sub

        ''' <summary>
        ''' Runs the script in the browser after this request, on full postbacks and on the
        ''' UpdatePanel's partial ones, each call under its own key so that every call of the request
        ''' runs. The callers pass True for messages and actions on the page's elements, and False
        ''' for the layout call made on every postback and for the overlap warnings raised while the
        ''' list is being checked: True runs the script once the document is ready, False as soon as
        ''' the browser reaches it.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal whenReady As Boolean)
            Dim count As Integer = CInt(If(HttpContext.Current.Items("RunScript"), 0)) + 1
            HttpContext.Current.Items("RunScript") = count
            If whenReady Then script = "$(function () { " & script & " });"
            ScriptManager.RegisterStartupScript(page, page.GetType(), "RunScript" & count, script, True)
        End Sub

        ''' <summary>
        ''' Reads the text in exactly the given format with the invariant culture. False, and no
        ''' exception, when the text does not fit.
        ''' </summary>
        Public Function ConvertToDate(ByVal value As String, ByRef result As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(value, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Appends the message and the exception to App_Data/app.log. It never throws: it is called
        ''' from Catch blocks.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal detail As String)
            Try
                Dim path As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "app.log")
                Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
                File.AppendAllText(path, Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & " " & source & detail & vbLf & If(ex Is Nothing, "", ex.ToString() & vbLf))
            Catch
            End Try
        End Sub
    End Class
End Namespace
