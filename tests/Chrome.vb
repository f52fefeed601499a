Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports System.Web.Script.Serialization

''' <summary>
''' Debian's headless Chromium driven through chromedriver's WebDriver protocol, for the page's
''' scripts that answer what a user types and clicks.
''' </summary>
Public Class Chrome
    Implements IDisposable

    Private Const DriverPort As Integer = 9515
    ''' <summary>
    ''' The member name under which the WebDriver protocol's find-element answer carries an
    ''' element's reference; Element reads it, and Type and Click put that reference into their
    ''' request paths.
    ''' </summary>
    Private Const ElementKey As String = "element-6066-11e4-a52e-4f735466cecf"
    Private ReadOnly _driver As Process
    ''' <summary>
    ''' Nothing until the new-session request answers. While it is Nothing, Send addresses /session
    ''' itself and not /session/{id}, which lets the constructor create the session and lets Dispose
    ''' skip the delete.
    ''' </summary>
    Private ReadOnly _session As String
    Private ReadOnly _json As New JavaScriptSerializer

    Public Sub New()
        _driver = Process.Start(New ProcessStartInfo("chromedriver", "--silent --port=" & DriverPort) With {.UseShellExecute = False})
        Dim capabilities As New Dictionary(Of String, Object) From {{"browserName", "chrome"}, {"goog:chromeOptions", New Dictionary(Of String, Object) From {
            {"binary", "/usr/bin/chromium"}, {"args", {"--headless", "--no-sandbox", "--disable-gpu", "--window-size=1400,1000"}}}}}
        ' The driver needs a moment before it listens. The loop retries every 200 ms while the
        ' connection fails with no HTTP answer at all, for up to 30 seconds; after that, or on any
        ' HTTP error answer, the exception leaves the constructor.
        Dim until As Date = Date.Now.AddSeconds(30)
        Do
            Try
                ' The capabilities go under alwaysMatch. Send returns the answer's value object,
                ' and indexing it by "sessionId" is a late-bound lookup in that deserialized
                ' dictionary.
                _session = Send("POST", "", New Dictionary(Of String, Object) From {{"capabilities", New Dictionary(Of String, Object) From {{"alwaysMatch", capabilities}}}})("sessionId")
                Exit Do
            Catch ex As WebException When ex.Response Is Nothing AndAlso Date.Now < until
                Threading.Thread.Sleep(200)
            End Try
        Loop
        ' An implicit wait of 10000 ms makes each find-element request wait up to ten seconds for
        ' its selector to match, which Element's ten-second wait rests on.
        Send("POST", "/timeouts", New Dictionary(Of String, Object) From {{"implicit", 10000}})
    End Sub

    Private Function Send(ByVal method As String, ByVal path As String, Optional ByVal body As Object = Nothing) As Object
        ' Browser.NewRequest supplies the request with no timeouts and no idle timer.
        Dim request As HttpWebRequest = Browser.NewRequest("http://127.0.0.1:" & DriverPort & "/session" & If(_session Is Nothing, "", "/" & _session) & path)
        request.Method = method
        request.ContentType = "application/json"
        If body IsNot Nothing Then
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(_json.Serialize(body))
            Using stream As Stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            ' Every answer is a JSON object, and only its value member is returned. An HTTP error
            ' status makes GetResponse throw a WebException, so a failed command surfaces as an
            ' exception.
            Return _json.Deserialize(Of Dictionary(Of String, Object))(reader.ReadToEnd())("value")
        End Using
    End Function

    Public Sub Open(ByVal url As String)
        Send("POST", "/url", New Dictionary(Of String, Object) From {{"url", url}})
    End Sub

    ''' <summary>The first element the CSS selector finds, waiting up to ten seconds for it.</summary>
    Private Function Element(ByVal selector As String) As String
        Return Send("POST", "/element", New Dictionary(Of String, Object) From {{"using", "css selector"}, {"value", selector}})(ElementKey)
    End Function

    ''' <summary>Clears the element, then types the text into it as a user's keys.</summary>
    Public Sub Type(ByVal selector As String, ByVal text As String)
        Dim found As String = Element(selector)
        ' The element is cleared first, so the typed keys replace its text and are not appended to
        ' it.
        Send("POST", "/element/" & found & "/clear", New Dictionary(Of String, Object))
        Send("POST", "/element/" & found & "/value", New Dictionary(Of String, Object) From {{"text", text}})
    End Sub

    Public Sub Click(ByVal selector As String)
        Send("POST", "/element/" & Element(selector) & "/click", New Dictionary(Of String, Object))
    End Sub

    ''' <summary>Runs the script in the page and returns what it returns.</summary>
    Public Function Run(ByVal script As String) As Object
        Return Send("POST", "/execute/sync", New Dictionary(Of String, Object) From {{"script", script}, {"args", New Object() {}}})
    End Function

    ''' <summary>Waits up to ten seconds until the script returns true.</summary>
    Public Sub WaitFor(ByVal script As String)
        Dim until As Date = Date.Now.AddSeconds(10)
        ' The script is wrapped as a return statement and polled every 100 ms. A null result
        ' converts to False, so the loop goes on; past ten seconds a TimeoutException carries the
        ' script as its message.
        Do Until CBool(Run("return " & script & ";"))
            If Date.Now > until Then Throw New TimeoutException(script)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' The session is deleted only if it was created. Finally kills and waits for the
            ' chromedriver process even when the delete fails.
            If _session IsNot Nothing Then Send("DELETE", "")
        Finally
            _driver.Kill()
            _driver.WaitForExit()
        End Try
    End Sub
End Class
