Imports System.Globalization

''' <summary>The jobs of the page, each run as a user runs it, over HTTP on the tests' own site.</summary>
<Collection("Site")>
Public Class PageTests
    Private ReadOnly _site As Site

    Public Sub New(ByVal site As Site)
        _site = site
    End Sub

    ''' <summary>A time in the page's format, days from today at the given hour.</summary>
    Private Shared Function At(ByVal days As Integer, ByVal hour As Double) As String
        Return Date.Today.AddDays(days).AddHours(hour).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The name of a field of the entry form (rptBooking's header).</summary>
    Private Shared Function Entry(ByVal id As String) As String
        Return "rptBooking$ctl00$" & id
    End Function

    ''' <summary>What the user fills in the entry form (the lookups fill the hidden codes).</summary>
    Private Shared Function Surgery(ByVal code As String, ByVal name As String, ByVal hours As String, ByVal start As String, ByVal finish As String,
                                    Optional ByVal primary As Boolean = True) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {Entry("hidHeadSurCode"), code}, {Entry("txtHeadSurgery"), name}, {Entry("txtDuration"), hours},
            {Entry("txtShFrmTime"), start}, {Entry("txtSchedEndTime"), finish}, {Entry("hidAnsType"), "LA"}, {Entry("txtAnsType"), "Local"},
            {Entry("chkHeadPrimary"), If(primary, "on", Nothing)}}
    End Function

    Private Shared Function Warning(ByVal message As String) As String
        Return "ShowError('Warning','" & message & "')"
    End Function

    <Fact>
    Public Sub OpensWithItsForm()
        Dim page As Browser = New Browser().Open("")
        Assert.Equal(200, page.Status)
        Assert.Contains("<form method=""post""", page.Html)
        Assert.Contains("id=""DischargeRequest""", page.Html)
        Assert.Contains("<title>Book Theatre</title>", page.Html)
    End Sub

    <Fact>
    Public Sub J1_OpensForAPendingRequestWithOneSurgery()
        Dim page As Browser = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR001&UniSrSlno=RQ001&thtr=TH1&tbl=OT1")
        Assert.Equal("John Mathew", page.Text("divPtName"))
        Assert.Equal("45Y, 3M, 12D/M", page.Text("DivAgeGender"))
        Assert.Equal("IP001", page.Text("DivIpNo"))
        Assert.Equal("B-12", page.Text("DivBed"))
        Assert.Equal("Private Room", page.Text("DivRoomtype"))
        Assert.Equal("Asha Menon", page.Text("DivDoctor"))
        Assert.Equal("Main Theatre", page.Value("txtTheatre"))
        Assert.Equal("Table 1", page.Value("txtThTable"))
        Assert.Equal("Appendectomy", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal(At(1, 10.5), page.Value("rptBooking_ctl01_txtItemSchedEndTime_0"))
        Assert.Equal("Laparoscope", page.Text("rptBooking_ctl00_rptEquipmentHead_ctl01_lblEqName_0"))

        Dim start As String = At(2, 8)
        page = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR001&UniSrSlno=RQ001&thtr=TH1&tbl=OT1&time=" & Uri.EscapeDataString(start))
        Assert.Equal("Appendectomy", page.Value("rptBooking_ctl00_txtHeadSurgery"))
        Assert.Equal("S01", page.Value("rptBooking_ctl00_hidHeadSurCode"))
        Assert.Equal(start, page.Value("rptBooking_ctl00_txtShFrmTime"))
        Assert.Equal(At(2, 9.5), page.Value("rptBooking_ctl00_txtSchedEndTime"))
        Assert.Equal("GA", page.Value("rptBooking_ctl00_hidAnsType"))
        Assert.DoesNotContain("rptBooking_ctl01_txtItemSurgery_0", page.Html)

        page = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR004&UniSrSlno=RQ003")
        Assert.Contains("AnticoagulantAlert();", page.Html)
        Assert.Contains("Medicine : Warfarin 5 mg", page.Html)
        Assert.Equal("Y", page.Value("hdnAntoCoag"))
    End Sub

    <Fact>
    Public Sub J2_ListsARequestsTwoSurgeriesInThePicker()
        Dim page As Browser = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR002&UniSrSlno=RQ002&time=" & Uri.EscapeDataString(At(2, 9)))
        Assert.Contains("SetDialog();", page.Html)
        Dim picker As String = page.Html.Substring(page.Html.IndexOf("id=""DivListSurgeryDetails"""))
        Assert.Contains("Cholecystectomy", picker)
        Assert.Contains("Hernia Repair", picker)
        Assert.Contains("Ravi Nair", picker)
        Assert.Contains(Date.Today.AddDays(2).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & " 09:00:00 AM", picker)
        Assert.Contains(Date.Today.AddDays(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & " 11:00:00 AM", picker)
    End Sub

    <Fact>
    Public Sub J3_OpensForDirectBooking()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0001&DoCode=D01")
        Assert.Equal("John Mathew", page.Text("divPtName"))
        Assert.Equal("Dr . Asha Menon", page.Text("DivDoctor"))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal("1", page.Value("rptBooking_ctl01_hidHeadTbslno_0"))

        page = New Browser().Open("Frmpage=Direct&Pt_No=P0002&DoCode=D02&Cmodule=WE&VisitNo=OP-1001")
        Assert.Equal("Mary Thomas", page.Text("divPtName"))
        Assert.True(page.Disabled("txtBookDoctor"))
        Assert.Equal("Ravi Nair", page.Value("txtBookDoctor"))
        Assert.Equal("Day Care Theatre", page.Value("txtTheatre"))
        Assert.Equal("TH2", page.Value("hidTheatreCode"))
        Assert.Equal("Local", page.Value("rptBooking_ctl00_txtAnsType"))
        Assert.Equal("2", page.Value("rptBooking_ctl01_hidHeadTbslno_0"))
    End Sub

    <Fact>
    Public Sub J4_OpensAnExistingBooking()
        Dim page As Browser = New Browser().Open("Tbslno=1&Pt_No=P0001")
        Assert.Equal("John Mathew", page.Text("divPtName"))
        Assert.Equal("Asha Menon", page.Text("DivDoctor"))
        Assert.Equal("IP001", page.Text("DivIpNo"))
        Assert.Equal("B-12", page.Text("DivBed"))
        Assert.Equal("Main Theatre", page.Value("txtTheatre"))
        Assert.Equal("Table 2", page.Value("txtThTable"))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.DoesNotContain("_imgAdd]').hide()", page.Html)

        page = New Browser().Open("Tbslno=2&Pt_No=P0002")
        Assert.Equal("OP-1001", page.Value("HidVisitKey"))
        Assert.Contains("_imgAdd]').hide()", page.Html)
        Assert.True(page.Disabled("btnSave"))
    End Sub

    <Fact>
    Public Sub J5_SearchesAPatient()
        Dim page As Browser = New Browser().Open("Frmpage=Direct")
        page.Click("btnSearch", New Dictionary(Of String, String) From {{"txtPatid", " p0003 "}})
        Assert.Equal("P0003", page.Value("txtPatid"))
        Assert.Equal("Joseph Kurian", page.Text("divPtName"))
        Assert.Equal("IP002", page.Text("DivIpNo"))
        Assert.Equal("General Ward", page.Text("DivRoomtype"))

        page.Click("btnSearch", New Dictionary(Of String, String) From {{"txtPatid", "P9999"}})
        Assert.Contains(Warning("Please enter a valid patient ID"), page.Html)
    End Sub
End Class
