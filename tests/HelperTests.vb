Imports System.Globalization
Imports System.IO

''' <summary>What every handler rests on: the sign-in, the scripts sent to the browser and the log.</summary>
<Collection("Site")>
Public Class HelperTests
    ''' <summary>
    ''' The shared site of the "Site" collection; its Root locates App_Data/app.log.
    ''' </summary>
    Private ReadOnly _site As Site

    Public Sub New(ByVal site As Site)
        _site = site
    End Sub

    ''' <summary>
    ''' An entry with duration 1 and an empty surgery code, so imgAdd stops at the no-surgery
    ''' warning. The given start doubles as the end time.
    ''' </summary>
    Private Shared Function NoSurgery(ByVal start As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"rptBooking$ctl00$txtDuration", "1"}, {"rptBooking$ctl00$txtShFrmTime", start},
            {"rptBooking$ctl00$txtSchedEndTime", start}, {"rptBooking$ctl00$hidHeadSurCode", ""}}
    End Function

    <Fact>
    Public Sub AServerWarningReachesTheBrowserOnFullAndPartialPostbacks()
        Const Query As String = "Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3"
        Const Shown As String = "ShowError('Warning','Please select any surgery');"
        Assert.Contains(Shown, New Browser().Open(Query).Click("rptBooking$ctl00$imgAdd", NoSurgery("")).Html)
        ' A partial postback's answer is the UpdatePanel delta format. The warning must appear
        ' after its scriptStartupBlock marker, which means it was registered as a startup script
        ' in the async answer as well.
        Dim inPart As Browser = New Browser().Open(Query).Click("rptBooking$ctl00$imgAdd", NoSurgery(""), partialPostback:=True)
        Assert.Contains("|updatePanel|updMessage|", inPart.Html)
        Assert.Contains(Shown, inPart.Html.Substring(inPart.Html.IndexOf("|scriptStartupBlock|")))
    End Sub

    <Fact>
    Public Sub ACaughtErrorIsLoggedAndShownAsAnError()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        ' "tomorrow" is not a time the page can parse. The exception it throws is caught, written
        ' to App_Data/app.log as "Invalid Schedule From Time", and shown to the user only as a
        ' generic error.
        Dim entry As Dictionary(Of String, String) = NoSurgery("tomorrow")
        entry("rptBooking$ctl00$hidHeadSurCode") = "S03"
        entry("rptBooking$ctl00$hidAnsType") = "LA"
        page.Click("rptBooking$ctl00$imgAdd", entry)
        Assert.Contains("ShowError('Error','Error  ');", page.Html)
        Assert.Contains("Exception: Invalid Schedule From Time", File.ReadAllText(Path.Combine(_site.Root, "App_Data", "app.log")))
    End Sub

    ''' <summary>The page as Debian's headless Chromium leaves it after its scripts ran, and what they logged.</summary>
    Private Shared Function InChromium(ByVal query As String, ByRef console As String) As String
        ' --dump-dom prints the DOM once the virtual-time budget of 5000 ms has run the page's
        ' scripts, and stderr logging carries console output on lines tagged :CONSOLE. A fixed
        ' profile folder under the temp path keeps runs apart from any user profile.
        Dim start As New Diagnostics.ProcessStartInfo("chromium", "--headless --no-sandbox --disable-gpu --no-first-run --disable-background-networking " &
            "--disable-component-update --disable-sync --user-data-dir=" & Path.Combine(Path.GetTempPath(), "theatre-chromium") &
            " --enable-logging=stderr --v=0 --virtual-time-budget=5000 --dump-dom """ & Site.Url(query) & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using browser As Diagnostics.Process = Diagnostics.Process.Start(start)
            ' stderr is read asynchronously while stdout is read to its end, so a full pipe on
            ' either side cannot stall the browser process.
            Dim logged As Threading.Tasks.Task(Of String) = browser.StandardError.ReadToEndAsync()
            Dim dom As String = browser.StandardOutput.ReadToEnd()
            browser.WaitForExit()
            ' Only console lines are kept, so an empty string means the scripts logged nothing,
            ' errors included.
            console = String.Join(vbLf, logged.Result.Split(ChrW(10)).Where(Function(l) l.Contains(":CONSOLE")))
            Return dom
        End Using
    End Function

    <Fact>
    Public Sub ThePagesScriptsRunInABrowserWithoutErrors()
        Dim console As String = ""
        Dim dom As String = InChromium("Frmpage=PendSurReq&SrSlno=SR004&UniSrSlno=RQ003&Cmodule=WE", console)
        Assert.Equal("", console)
        ' These style values are set by the page's scripts, not by the server, so they show that
        ' the scripts ran.
        Assert.Contains("id=""divAlert"" style=""display: block;""", dom)
        Assert.Contains("id=""DivHead"" class=""DivHead"" style=""display: none;", dom)
        Assert.Contains("height: 35%;", dom.Substring(dom.IndexOf("id=""divSurgeryDet""")))
        ' Opening a one-surgery request clicks the row's edit image, whose partial postback fills the entry.
        dom = InChromium("Frmpage=PendSurReq&SrSlno=SR001&UniSrSlno=RQ001&thtr=TH1&tbl=OT1", console)
        Assert.Equal("", console)
        Assert.Matches("id=""rptBooking_ctl00_txtHeadSurgery""[^>]*value=""Appendectomy""", dom)
    End Sub

    <Fact>
    Public Sub ASessionWithoutSignInIsRefused()
        ' A second site on the next port, built with False, serves this request; it must answer
        ' 401 without any of the patient's data.
        Using unsigned As New Site(Site.Port + 1, False)
            Dim page As Browser = New Browser(Site.Port + 1).Open("Frmpage=Direct&Pt_No=P0001")
            Assert.Equal(401, page.Status)
            Assert.DoesNotContain("John Mathew", page.Html)
        End Using
    End Sub
End Class
