Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the page as a browser does: GET it, then post its form back with every enabled input,
''' select and textarea at its current value (checked boxes only), the values the user set, and the
''' control that was clicked.
''' </summary>
Public Class Browser
    Private ReadOnly _cookies As New CookieContainer
    Public Property Address As String
    Public Property Html As String
    Public Property Status As Integer
    Private ReadOnly _port As Integer

    Public Sub New(Optional ByVal port As Integer = Site.Port)
        _port = port
    End Sub

    Public Function Open(ByVal query As String) As Browser
        Return Send(Site.Url(query, _port), Nothing, False)
    End Function

    ''' <summary>
    ''' Posts the form back; a value of Nothing clears that field (an unchecked box). A clicked HtmlInputButton is named by its id through __EVENTTARGET; a
    ''' Button by its name; an ImageButton by its name with ".x" and ".y".
    ''' </summary>
    Public Function Click(ByVal clicked As String, Optional ByVal values As Dictionary(Of String, String) = Nothing, Optional ByVal partialPostback As Boolean = False) As Browser
        Dim form As Dictionary(Of String, String) = Fields()
        If values IsNot Nothing Then
            For Each pair In values
                If pair.Value Is Nothing Then form.Remove(pair.Key) Else form(pair.Key) = pair.Value
            Next
        End If
        Dim button As Match = Regex.Match(Html, "<input [^>]*name=""" & Regex.Escape(clicked) & """[^>]*>")
        Dim type As String = Attribute(button.Value, "type")
        If type = "image" Then
            form(clicked & ".x") = "1"
            form(clicked & ".y") = "1"
        ElseIf type = "submit" Then
            form(clicked) = Attribute(button.Value, "value")
        Else
            form("__EVENTTARGET") = clicked
        End If
        If partialPostback Then
            ' The UpdatePanel's partial postback, as the page's script manager sends it.
            form("script1") = "updMessage|" & clicked
            form("__ASYNCPOST") = "true"
        End If
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Return Send(New Uri(New Uri(Address), action).ToString(), String.Join("&", form.Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(f.Value))), partialPostback)
    End Function

    ''' <summary>The form's fields as a browser would post them now.</summary>
    Public Function Fields() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>|<textarea\b([^>]*)>(.*?)</textarea>|<input\b([^>]*)>", RegexOptions.Singleline)
            Dim attributes As String = tag.Groups(1).Value & tag.Groups(3).Value & tag.Groups(5).Value
            Dim name As String = Attribute(attributes, "name")
            If name = "" OrElse Regex.IsMatch(attributes, "\sdisabled\b") Then Continue For
            If tag.Groups(1).Success Then
                Dim options As MatchCollection = Regex.Matches(tag.Groups(2).Value, "<option\b([^>]*)>")
                Dim chosen As Match = options.Cast(Of Match).FirstOrDefault(Function(o) Regex.IsMatch(o.Groups(1).Value, "\sselected\b"))
                If chosen Is Nothing AndAlso options.Count > 0 Then chosen = options(0)
                If chosen IsNot Nothing Then form(name) = Attribute(chosen.Groups(1).Value, "value")
            ElseIf tag.Groups(3).Success Then
                form(name) = WebUtility.HtmlDecode(tag.Groups(4).Value.TrimStart(ChrW(13)).TrimStart(ChrW(10)))
            Else
                Select Case Attribute(attributes, "type")
                    Case "checkbox", "radio"
                        If Regex.IsMatch(attributes, "\schecked\b") Then form(name) = If(Attribute(attributes, "value"), "on")
                    Case "button", "submit", "image"
                    Case Else
                        form(name) = If(Attribute(attributes, "value"), "")
                End Select
            End If
        Next
        Return form
    End Function

    ''' <summary>The current value of the field with this id, as the browser would post it.</summary>
    Public Function Value(ByVal id As String) As String
        Dim tag As Match = Regex.Match(Html, "<input [^>]*id=""" & Regex.Escape(id) & """[^>]*>")
        Return WebUtility.HtmlDecode(If(Attribute(tag.Value, "value"), ""))
    End Function

    Public Function Disabled(ByVal id As String) As Boolean
        Return Regex.IsMatch(Regex.Match(Html, "<input [^>]*id=""" & Regex.Escape(id) & """[^>]*>").Value, "\sdisabled=")
    End Function

    ''' <summary>The text inside the element with this id.</summary>
    Public Function Text(ByVal id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Html, "id=""" & Regex.Escape(id) & """[^>]*>([^<]*)<").Groups(1).Value).Trim()
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

    ''' <summary>
    ''' A request that leaves no timer running once answered: no timeouts (the test run's own limit stands
    ''' instead) and no idle timer on its connection. Mono's shutdown can abort its timer thread while it
    ''' sorts live timers, and so fail a run whose tests all passed.
    ''' </summary>
    Friend Shared Function NewRequest(ByVal url As String) As HttpWebRequest
        Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        request.Timeout = Threading.Timeout.Infinite
        request.ReadWriteTimeout = Threading.Timeout.Infinite
        request.ServicePoint.MaxIdleTime = Threading.Timeout.Infinite
        Return request
    End Function

    Private Function Send(ByVal url As String, ByVal body As String, ByVal partialPostback As Boolean) As Browser
        Dim request As HttpWebRequest = NewRequest(url)
        request.CookieContainer = _cookies
        If partialPostback Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            Using stream As Stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, HttpWebResponse)
        End Try
        Using reader As New StreamReader(response.GetResponseStream())
            Status = CInt(response.StatusCode)
            Address = url
            Html = reader.ReadToEnd()
        End Using
        response.Close()
        Return Me
    End Function
End Class
