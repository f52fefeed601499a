Imports System.Globalization

''' <summary>The jobs of the page, each run as a user runs it, over HTTP on the tests' own site.</summary>
<Collection("Site")>
Public Class PageTests
    ''' <summary>
    ''' The shared site of the "Site" collection; Query runs SQL on its database, so tests can check
    ''' what a save wrote.
    ''' </summary>
    Private ReadOnly _site As Site

    Public Sub New(ByVal site As Site)
        _site = site
    End Sub

    ''' <summary>A time in the page's format, days from today at the given hour.</summary>
    Private Shared Function At(ByVal days As Integer, ByVal hour As Double) As String
        ' The page both parses and prints this invariant format, so values compare as exact
        ' strings; At(5, 9.5) is five days on at "09:30 AM".
        Return Date.Today.AddDays(days).AddHours(hour).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The name of a field of the entry form (rptBooking's header).</summary>
    Private Shared Function Entry(ByVal id As String) As String
        ' ctl00 is the repeater's header, which holds the entry form. Item rows follow as ctl01,
        ' ctl02 and so on, and their element ids end in _0, _1 and so on, so the first row is
        ' ctl01 with _0.
        Return "rptBooking$ctl00$" & id
    End Function

    ''' <summary>What the user fills in the entry form (the lookups fill the hidden codes).</summary>
    Private Shared Function Surgery(ByVal code As String, ByVal name As String, ByVal hours As String, ByVal start As String, ByVal finish As String,
                                    Optional ByVal primary As Boolean = True) As Dictionary(Of String, String)
        ' The hidden codes are posted as the look-ups would set them, with anaesthetic LA shown as
        ' Local. An unticked primary maps to Nothing, which Browser.Click removes from the form as
        ' a browser leaves out an unchecked box.
        Return New Dictionary(Of String, String) From {
            {Entry("hidHeadSurCode"), code}, {Entry("txtHeadSurgery"), name}, {Entry("txtDuration"), hours},
            {Entry("txtShFrmTime"), start}, {Entry("txtSchedEndTime"), finish}, {Entry("hidAnsType"), "LA"}, {Entry("txtAnsType"), "Local"},
            {Entry("chkHeadPrimary"), If(primary, "on", Nothing)}}
    End Function

    Private Shared Function Warning(ByVal message As String) As String
        ' The script call the page emits for a warning. The closing semicolon is left off, so
        ' Contains also matches a call followed by more script.
        Return "ShowError('Warning','" & message & "')"
    End Function

    <Fact>
    Public Sub OpensWithItsForm()
        ' With an empty query the page still answers 200 with its form, its hidden field and its
        ' title.
        Dim page As Browser = New Browser().Open("")
        Assert.Equal(200, page.Status)
        Assert.Contains("<form method=""post""", page.Html)
        Assert.Contains("id=""DischargeRequest""", page.Html)
        Assert.Contains("<title>Book Theatre</title>", page.Html)
    End Sub

    <Fact>
    Public Sub OpensForAPendingRequestWithOneSurgery()
        ' A pending request with one surgery fills the header from the request, takes theatre and
        ' table from thtr and tbl, and lists the surgery as row ctl01, ending 10:30 tomorrow. The
        ' entry form shows the request's equipment.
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
        ' With time= given, the surgery goes into the entry form and not the list. Its start is
        ' the given time and its end is start + 1.5 h, so At(2, 8) ends at At(2, 9.5), and no row
        ' ctl01 is rendered.
        page = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR001&UniSrSlno=RQ001&thtr=TH1&tbl=OT1&time=" & Uri.EscapeDataString(start))
        Assert.Equal("Appendectomy", page.Value("rptBooking_ctl00_txtHeadSurgery"))
        Assert.Equal("S01", page.Value("rptBooking_ctl00_hidHeadSurCode"))
        Assert.Equal(start, page.Value("rptBooking_ctl00_txtShFrmTime"))
        Assert.Equal(At(2, 9.5), page.Value("rptBooking_ctl00_txtSchedEndTime"))
        Assert.Equal("GA", page.Value("rptBooking_ctl00_hidAnsType"))
        Assert.DoesNotContain("rptBooking_ctl01_txtItemSurgery_0", page.Html)

        ' A request with an anticoagulant emits the AnticoagulantAlert script call and the
        ' medicine text, and sets the hidden flag to "Y".
        page = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR004&UniSrSlno=RQ003")
        Assert.Contains("AnticoagulantAlert();", page.Html)
        Assert.Contains("Medicine : Warfarin 5 mg", page.Html)
        Assert.Equal("Y", page.Value("hdnAntoCoag"))
    End Sub

    <Fact>
    Public Sub ListsARequestsTwoSurgeriesInThePicker()
        ' A request with two surgeries opens the picker through SetDialog. The picker lists both
        ' surgeries, the doctor, and dates with seconds, one of them yesterday.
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
    Public Sub OpensForDirectBooking()
        ' A direct booking lists the patient's existing bookings for that doctor, with booking 1's
        ' TB_SLNO in the first row's hidden field. Here the doctor is shown with a "Dr . " prefix.
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0001&DoCode=D01")
        Assert.Equal("John Mathew", page.Text("divPtName"))
        Assert.Equal("Dr . Asha Menon", page.Text("DivDoctor"))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal("1", page.Value("rptBooking_ctl01_hidHeadTbslno_0"))

        ' With Cmodule=WE and a visit number, the doctor box is filled and disabled, the theatre
        ' is preset to TH2, and the anaesthetic shows Local; the listed row is booking 2.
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
    Public Sub OpensAnExistingBooking()
        ' Tbslno opens a saved booking with the header of its admitted patient and the theatre and
        ' table it holds. For booking 1 the page emits no script that hides the add image.
        Dim page As Browser = New Browser().Open("Tbslno=1&Pt_No=P0001")
        Assert.Equal("John Mathew", page.Text("divPtName"))
        Assert.Equal("Asha Menon", page.Text("DivDoctor"))
        Assert.Equal("IP001", page.Text("DivIpNo"))
        Assert.Equal("B-12", page.Text("DivBed"))
        Assert.Equal("Main Theatre", page.Value("txtTheatre"))
        Assert.Equal("Table 2", page.Value("txtThTable"))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.DoesNotContain("_imgAdd]').hide()", page.Html)

        ' Booking 2 belongs to a visit: its visit number fills HidVisitKey, the add image is
        ' hidden by script, and Save is disabled.
        page = New Browser().Open("Tbslno=2&Pt_No=P0002")
        Assert.Equal("OP-1001", page.Value("HidVisitKey"))
        Assert.Contains("_imgAdd]').hide()", page.Html)
        Assert.True(page.Disabled("btnSave"))

        ' An inpatient booking whose admission number has no bed or room record still lists.
        _site.Query("INSERT INTO THEATRE_BOOKING (TB_SLNO, TB_SLNOUNIQ, MH_CODE, PT_NO, PAT_TYPE, IP_NO, SR_CODE, DO_CODE, TH_CODE, OT_CODE, TBD_STARTDATE, TBD_ENDDATE, " &
                    "DURATION, PRIORITY, EMERGENCY, RESCHEDULE, PACDONE, PRIMARYSURGERY) VALUES ('40', 'MH01-40', 'MH01', 'P0003', 'I', 'IP040', 'S04', 'D02', 'TH1', 'OT1', " &
                    "datetime('now', 'localtime', 'start of day', '+40 days', '+9 hours'), datetime('now', 'localtime', 'start of day', '+40 days', '+10 hours'), '1', '1', 'N', 'N', 'N', 'Y')")
        ' The row inserted above still lists, and the page shows no error script.
        page = New Browser().Open("Tbslno=40&Pt_No=P0003")
        Assert.Equal("Knee Arthroscopy", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.DoesNotContain("ShowError('Error'", page.Html)
    End Sub

    <Fact>
    Public Sub SearchesAPatient()
        Dim page As Browser = New Browser().Open("Frmpage=Direct")
        ' The typed ID is trimmed and upper-cased before the look-up, so " p0003 " finds P0003 and
        ' the box shows it that way.
        page.Click("btnSearch", New Dictionary(Of String, String) From {{"txtPatid", " p0003 "}})
        Assert.Equal("P0003", page.Value("txtPatid"))
        Assert.Equal("Joseph Kurian", page.Text("divPtName"))
        Assert.Equal("IP002", page.Text("DivIpNo"))
        Assert.Equal("General Ward", page.Text("DivRoomtype"))

        ' An ID with no patient behind it gives a warning and no patient header.
        page.Click("btnSearch", New Dictionary(Of String, String) From {{"txtPatid", "P9999"}})
        Assert.Contains(Warning("Please enter a valid patient ID"), page.Html)
    End Sub

    <Fact>
    Public Sub AddsARowAndWarnsOnABadEntry()
        Const Direct As String = "Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3"
        ' After an add, the entry becomes row ctl01 with the primary flag "Y", and the summary
        ' repeater rptBookingDetHead gets an edit image for it.
        Dim page As Browser = New Browser().Open(Direct).Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(5, 9), At(5, 10)))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal(At(5, 9), page.Value("rptBooking_ctl01_txtItemScheTime_0"))
        Assert.Equal("Y", page.Value("rptBooking_ctl01_hdnItemPrimary_0"))
        Assert.Contains("id=""rptBookingDetHead_ctl01_imgEdit_0""", page.Html)

        ' Against the 09:00–10:00 row, 09:30–10:30 starts inside it, while 08:30–10:30 encloses it
        ' and is reported as an end-time overlap. Neither entry adds a second row.
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "1", At(5, 9.5), At(5, 10.5)))
        Assert.Contains(Warning("Schedule start time overlapped with another date"), page.Html)
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "2", At(5, 8.5), At(5, 10.5)))
        Assert.Contains(Warning("Approximate schedule end time overlapped with another date"), page.Html)
        Assert.DoesNotContain("rptBooking_ctl02_txtItemSurgery_1", page.Html)

        ' Each bad entry goes to a fresh page: no surgery code, zero duration, a start three days
        ' back, and an end before the start. The duration message keeps its trailing space, so the
        ' key must match it exactly.
        Dim warnings As New Dictionary(Of String, Dictionary(Of String, String)) From {
            {"Please select any surgery", Surgery("", "", "1", At(5, 9), At(5, 10))},
            {"Surgery duration should be greater than zero ", Surgery("S03", "Hernia Repair", "0", At(5, 9), At(5, 10))},
            {"Schedule time should be greater than parameter back time", Surgery("S03", "Hernia Repair", "1", At(-3, 9), At(5, 10))},
            {"Approx. end time should be greater than start date", Surgery("S03", "Hernia Repair", "1", At(5, 10), At(5, 9))}}
        For Each entered In warnings
            Assert.Contains(Warning(entered.Key), New Browser().Open(Direct).Click(Entry("imgAdd"), entered.Value).Html)
        Next
        ' Without thtr and tbl there is no theatre. OT2 already holds booking 1 from 10:00 four
        ' days ahead, so 10:30–11:30 on it is refused.
        page = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03").Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(5, 9), At(5, 10)))
        Assert.Contains(Warning("Please select any theatre"), page.Html)
        page = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH1&tbl=OT2").Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(4, 10.5), At(4, 11.5)))
        Assert.Contains(Warning("The OT table is already booked for this time"), page.Html)
    End Sub

    <Fact>
    Public Sub EditsARowInPlace()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(11, 9), At(11, 10)))
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "1", At(11, 13), At(11, 14), primary:=False))
        ' The row edit image of ctl02 loads that row into the entry. The summary's edit for ctl01
        ' then loads the first row, replacing the blanks posted for name and duration.
        page.Click("rptBooking$ctl02$imgEdit")
        Assert.Equal("Appendectomy", page.Value("rptBooking_ctl00_txtHeadSurgery"))
        page.Click("rptBookingDetHead$ctl01$imgEdit", New Dictionary(Of String, String) From {{Entry("txtHeadSurgery"), ""}, {Entry("txtDuration"), ""}})
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl00_txtHeadSurgery"))
        Assert.Equal("1", page.Value("rptBooking_ctl00_txtDuration"))
        Assert.Equal(At(11, 9), page.Value("rptBooking_ctl00_txtShFrmTime"))
        Assert.Equal("LA", page.Value("rptBooking_ctl00_hidAnsType"))

        ' Only the changed duration, end and primary are posted. The add replaces the row being
        ' edited in place, so ctl01 now has duration 2, the second row is unchanged, and no third
        ' row appears.
        page.Click(Entry("imgAdd"), New Dictionary(Of String, String) From {{Entry("txtDuration"), "2"}, {Entry("txtSchedEndTime"), At(11, 11)}, {Entry("chkHeadPrimary"), "on"}})
        Assert.Equal("2", page.Value("rptBooking_ctl01_txtItemDuration_0"))
        Assert.Equal(At(11, 11), page.Value("rptBooking_ctl01_txtItemSchedEndTime_0"))
        Assert.Equal("Appendectomy", page.Value("rptBooking_ctl02_txtItemSurgery_1"))
        Assert.DoesNotContain("txtItemSurgery_2", page.Html)

        ' An add after editing one row and deleting another lists the new surgery.
        page.Click("rptBooking$ctl01$imgEdit").Click("rptBooking$ctl02$imgDel")
        page.Click(Entry("imgAdd"), Surgery("S04", "Knee Arthroscopy", "1", At(11, 15), At(11, 16), primary:=False))
        ' After row 1 is edited and row 2 deleted, the new add becomes the second row, and the
        ' edited first row stays as it was.
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal("Knee Arthroscopy", page.Value("rptBooking_ctl02_txtItemSurgery_1"))
    End Sub

    <Fact>
    Public Sub DeletesARowAndSaveCancelsASavedOne()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(9, 9), At(9, 10)))
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "1", At(9, 11), At(9, 12), primary:=False))
        ' Deleting a row that was never saved removes it outright from the list below
        ' tblBookingLines.
        page.Click("rptBooking$ctl02$imgDel")
        Assert.DoesNotContain("Appendectomy", page.Html.Substring(page.Html.IndexOf("tblBookingLines")))

        page.Click("btnSave")
        ' The save writes the TB_SLNO back into the row's hidden field and stores the booking with
        ' status BKD.
        Dim tbSlno As String = page.Value("rptBooking_ctl01_hidHeadTbslno_0")
        Assert.Equal("BKD", _site.Query("SELECT TBC_STATUS FROM THEATRE_BOOKING WHERE TB_SLNO = '" & tbSlno & "'").Rows(0)(0))
        page.Click("rptBooking$ctl01$imgDel")
        ' Deleting a saved row hides it from the item list but keeps it in the summary with
        ' hidRemoved "1". The next save then marks it CAN instead of deleting it.
        Assert.DoesNotContain("rptBooking_ctl01_txtItemSurgery_0", page.Html)
        Assert.Equal("1", page.Fields()("rptBookingDetHead$ctl01$hidRemoved"))
        page.Click("btnSave")
        Assert.Contains("ShowError('Info','Data saved successfully')", page.Html)
        Assert.Equal("CAN", _site.Query("SELECT TBC_STATUS FROM THEATRE_BOOKING WHERE TB_SLNO = '" & tbSlno & "'").Rows(0)(0))

        ' A saved row deleted from the summary list is cancelled too.
        page = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(13, 9), At(13, 10)))
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "1", At(13, 11), At(13, 12), primary:=False)).Click("btnSave")
        ' The second row's TB_SLNO is read before it is deleted from the summary's ctl02 row.
        tbSlno = page.Value("rptBooking_ctl02_hidHeadTbslno_1")
        page.Click("rptBookingDetHead$ctl02$imgDel").Click("btnSave")
        Assert.Contains("ShowError('Info','Data saved successfully')", page.Html)
        Assert.Equal("CAN", _site.Query("SELECT TBC_STATUS FROM THEATRE_BOOKING WHERE TB_SLNO = '" & tbSlno & "'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub PicksFromThePendingList()
        Dim page As Browser = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR002&UniSrSlno=RQ002&thtr=TH2&tbl=OT3&time=" & Uri.EscapeDataString(At(2, 9)))
        ' Both picker boxes are posted ticked, as rendered. The surgeries are chained: the first
        ' runs 09:00–11:00 and the second starts at its end, 11:00–12:00, with priority 2. A
        ' script then clicks the first row's edit image.
        page.Click("btnOk")
        Assert.Equal("Cholecystectomy", page.Value("rptBooking_ctl01_txtItemSurgery_0"))
        Assert.Equal(At(2, 9), page.Value("rptBooking_ctl01_txtItemScheTime_0"))
        Assert.Equal(At(2, 11), page.Value("rptBooking_ctl01_txtItemSchedEndTime_0"))
        Assert.Equal("Hernia Repair", page.Value("rptBooking_ctl02_txtItemSurgery_1"))
        Assert.Equal(At(2, 11), page.Value("rptBooking_ctl02_txtItemScheTime_1"))
        Assert.Equal(At(2, 12), page.Value("rptBooking_ctl02_txtItemSchedEndTime_1"))
        Assert.Equal("2", page.Value("rptBooking_ctl02_hidPriority_1"))
        Assert.Contains("_imgEdit_0]').trigger('click')", page.Html)

        page = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR002&UniSrSlno=RQ002&time=" & Uri.EscapeDataString(At(2, 9)))
        ' Nothing unticks both boxes, so the dialog is reopened with a warning.
        page.Click("btnOk", New Dictionary(Of String, String) From {{"rptSurgeryList$ctl01$chkAddSurgery", Nothing}, {"rptSurgeryList$ctl02$chkAddSurgery", Nothing}})
        Assert.Contains("SetDialog();ShowError('Warning','Must select any request')", page.Html)
    End Sub

    <Fact>
    Public Sub AddsEquipmentToTheEntryAndSavesItWithTheRow()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        ' Adding EQ2 twice lists it once, so the list holds C-Arm and Diathermy, and deleting the
        ' second entry removes Diathermy.
        For Each equipment In {"EQ2|C-Arm", "EQ2|C-Arm", "EQ3|Diathermy"}
            page.Click(Entry("btnaddEquipment"), New Dictionary(Of String, String) From {{Entry("hdnEQCODE"), equipment.Split("|"c)(0)}, {Entry("txtEquipment"), equipment.Split("|"c)(1)}})
        Next
        Assert.Equal("C-Arm", page.Text("rptBooking_ctl00_rptEquipmentHead_ctl01_lblEqName_0"))
        Assert.Equal("Diathermy", page.Text("rptBooking_ctl00_rptEquipmentHead_ctl02_lblEqName_1"))
        Assert.DoesNotContain("lblEqName_2", page.Html)
        page.Click("rptBooking$ctl00$rptEquipmentHead$ctl02$ImgSDelete")
        Assert.DoesNotContain("Diathermy", page.Html)

        ' The add carries the entry's equipment into the row's own equipment list. The save writes
        ' it to THEATRE_BOOKING_EQUIPMENT under the row's new TB_SLNO, and the row then shows the
        ' equipment name.
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(8, 9), At(8, 10)))
        Assert.Equal("EQ2", page.Value("rptBooking_ctl01_rptEquipment_0_ctl01_hdnEquipmentCode_0"))
        page.Click("btnSave")
        Dim tbSlno As String = page.Value("rptBooking_ctl01_hidHeadTbslno_0")
        Assert.Equal("EQ2", _site.Query("SELECT EQ_CODE FROM THEATRE_BOOKING_EQUIPMENT WHERE TB_SLNO = '" & tbSlno & "'").Rows(0)(0))
        Assert.Equal("C-Arm", page.Value("rptBooking_ctl01_txtItemEquipment_0"))
    End Sub

    <Fact>
    Public Sub CopiesThePrimarySurgeryIntoTheEntry()
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0003&DoCode=D03&thtr=TH2&tbl=OT3")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1.5", At(12, 9), At(12, 10.5)))
        ' Copy fills the blanked duration, start and anaesthetic from the primary row, sets the
        ' end to 10:30, and keeps table OT3.
        page.Click("btnCopyNew", New Dictionary(Of String, String) From {{Entry("txtDuration"), ""}, {Entry("txtShFrmTime"), ""}, {Entry("hidAnsType"), ""}})
        Assert.Equal("1.5", page.Value("rptBooking_ctl00_txtDuration"))
        Assert.Equal(At(12, 9), page.Value("rptBooking_ctl00_txtShFrmTime"))
        Assert.Equal(At(12, 10.5), page.Value("rptBooking_ctl00_txtSchedEndTime"))
        Assert.Equal("LA", page.Value("rptBooking_ctl00_hidAnsType"))
        Assert.Equal("OT3", page.Value("hidThTable"))
    End Sub

    <Fact>
    Public Sub SavesTheBookingAndWarnsWhatIsMissing()
        ' Each save check is shown as its own warning: no patient, no theatre, no doctor for P0002
        ' with DoCode D03, and no primary surgery.
        Assert.Contains(Warning("Please enter a valid patient ID"), New Browser().Open("Frmpage=Direct").Click("btnSave").Html)
        Assert.Contains(Warning("Please select any theatre"), New Browser().Open("Frmpage=Direct&Pt_No=P0001&DoCode=D03").Click("btnSave").Html)
        Dim page As Browser = New Browser().Open("Frmpage=Direct&Pt_No=P0002&DoCode=D03&thtr=TH2&tbl=OT3")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(6, 15), At(6, 16))).Click("btnSave")
        Assert.Contains(Warning("Doctor cannot be blank"), page.Html)
        page = New Browser().Open("Frmpage=Direct&Pt_No=P0001&DoCode=D03&thtr=TH1&tbl=OT1")
        page.Click(Entry("imgAdd"), Surgery("S03", "Hernia Repair", "1", At(6, 9), At(6, 10), primary:=False)).Click("btnSave")
        Assert.Contains(Warning("Please set one surgery as primary"), page.Html)

        page = New Browser().Open("Frmpage=Direct&Pt_No=P0001&DoCode=D03&thtr=TH1&tbl=OT1")
        page.Click(Entry("imgAdd"), Surgery("S01", "Appendectomy", "1", At(6, 9), At(6, 10))).Click("btnSave")
        ' A successful save flags the row Saved "1" and gives it a TB_SLNO. The stored booking has
        ' the admitted patient's admission number and type "I", and DO_CODE D01 although the query
        ' named D03.
        Assert.Contains("ShowError('Info','Data saved successfully')", page.Html)
        Dim tbSlno As String = page.Value("rptBooking_ctl01_hidHeadTbslno_0")
        Assert.NotEqual("", tbSlno)
        Assert.Equal("1", page.Value("rptBooking_ctl01_hidSaved_0"))
        Dim booking As DataRow = _site.Query("SELECT * FROM THEATRE_BOOKING WHERE TB_SLNO = '" & tbSlno & "'").Rows(0)
        Assert.Equal({"P0001", "IP001", "I", "D01", "TH1", "OT1", "S01", "LA", "BKD"},
                     {booking("PT_NO"), booking("IP_NO"), booking("PAT_TYPE"), booking("DO_CODE"), booking("TH_CODE"), booking("OT_CODE"), booking("SR_CODE"), booking("AN_CODE"), booking("TBC_STATUS")})
    End Sub

    <Fact>
    Public Sub ShowsAndSavesTheDiagnoses()
        Dim page As Browser = New Browser().Open("Frmpage=PendSurReq&SrSlno=SR006&UniSrSlno=RQ005&thtr=TH1&tbl=OT1&time=" & Uri.EscapeDataString(At(10, 8)))
        ' RQ005's picker rows carry diagnoses: the first row has K80.2 with type value 2 (Final),
        ' and the second row's level is value 2 (Secondary).
        page.Click("btnOk")
        Assert.Equal("K80.2", page.Value("rptBooking_ctl01_RptDiagnosis_0_ctl01_hidDiagCode_0"))
        Assert.Matches("<option selected=""selected"" value=""2"">Final", Selected(page, "rptBooking_ctl01_RptDiagnosis_0_ctl01_cmbDiagType_0"))
        Assert.Matches("<option selected=""selected"" value=""2"">Secondary", Selected(page, "rptBooking_ctl02_RptDiagnosis_1_ctl01_cmbDiagLevel_0"))
        page.Click("btnSave")
        Assert.Contains("ShowError('Info','Data saved successfully')", page.Html)
        Dim saved As DataTable = _site.Query("SELECT b.SR_SLNO, d.IC_CODE, d.SDN_PRIMARY, d.SDN_REPORT FROM THEATRE_BOOKING_DIAGNOSIS d JOIN THEATRE_BOOKING b ON b.TB_SLNO = d.TB_SLNO WHERE b.SR_SLNO IN ('SR006', 'SR007') ORDER BY b.SR_SLNO")
        ' Each line's diagnosis is saved under its own booking: SR006 has K80.2 with primary 1 and
        ' report 2, and SR007 has K40.9 with primary 2 and report 1.
        Assert.Equal({"SR006", "K80.2", "1", "2", "SR007", "K40.9", "2", "1"}, saved.Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray.Select(Function(v) v.ToString())).ToArray())

        ' A saved booking shows its stored diagnosis and type when opened again.
        page = New Browser().Open("Tbslno=1&Pt_No=P0001")
        Assert.Equal("K40.9", page.Value("rptBooking_ctl01_RptDiagnosis_0_ctl01_hidDiagCode_0"))
        Assert.Matches("<option selected=""selected"" value=""2"">Final", Selected(page, "rptBooking_ctl01_RptDiagnosis_0_ctl01_cmbDiagType_0"))
    End Sub

    <Fact>
    Public Sub FillsTheEntrysCodesFromTypedLookUps()
        ' Runs the page's own scripts in a real browser. A typed name that is not chosen leaves
        ' the surgery code empty, so the add warns. Choosing an equipment posts back and clears
        ' the warning, and choosing from the look-ups fills the codes that the save stores.
        Using chrome As New Chrome()
            chrome.Open(Site.Url("Frmpage=Direct&Pt_No=P0003&DoCode=D01&thtr=TH1&tbl=OT2"))
            ' A surgery name typed but not chosen has no code.
            chrome.Type("#rptBooking_ctl00_txtHeadSurgery", "Appendectomy")
            ' "gen" finds General, whose code GA the saved booking holds.
            Choose(chrome, "#rptBooking_ctl00_txtAnsType", "gen", "General")
            chrome.Type("#rptBooking_ctl00_txtDuration", "1.5")
            ' The start and end times as their picker sets them.
            chrome.Run("$('#rptBooking_ctl00_txtShFrmTime').val('" & At(16, 9) & "'); $('#rptBooking_ctl00_txtSchedEndTime').val('" & At(16, 10.5) & "');")
            chrome.Click("#rptBooking_ctl00_imgAdd")
            chrome.WaitFor("$('#divMessage:visible').text() == 'Warning: Please select any surgery'")
            ' Choosing an equipment adds it to the entry; that postback takes the warning away.
            Choose(chrome, "#rptBooking_ctl00_txtEquipment", "arm", "C-Arm")
            chrome.WaitFor("$('#rptBooking_ctl00_rptEquipmentHead_ctl01_lblEqName_0').text() == 'C-Arm'")
            Assert.False(CBool(chrome.Run("return $('#divMessage').is(':visible');")))
            Choose(chrome, "#rptBooking_ctl00_txtHeadSurgery", "appen", "Appendectomy")
            chrome.Click("#rptBooking_ctl00_imgAdd")
            chrome.WaitFor("$('#rptBooking_ctl01_txtItemSurgery_0').val() == 'Appendectomy'")
            chrome.Click("#btnSave")
            chrome.WaitFor("$('#divMessage:visible').text() == 'Info: Data saved successfully'")
        End Using
        ' Read after Dispose, once the browser is gone: the one booking for P0003 on OT2 must
        ' carry the chosen surgery, anaesthetic and equipment codes.
        Dim booking As DataRow = _site.Query("SELECT b.SR_CODE, b.AN_CODE, e.EQ_CODE FROM THEATRE_BOOKING b JOIN THEATRE_BOOKING_EQUIPMENT e ON e.TB_SLNO = b.TB_SLNO " &
                                             "WHERE b.PT_NO = 'P0003' AND b.OT_CODE = 'OT2'").Rows(0)
        Assert.Equal({"S01", "GA", "EQ2"}, booking.ItemArray)
    End Sub

    ''' <summary>Types into a look-up box and chooses the first entry it lists, which must be the one named.</summary>
    Private Shared Sub Choose(ByVal chrome As Chrome, ByVal box As String, ByVal typed As String, ByVal name As String)
        chrome.Type(box, typed)
        ' The wait ensures the click below hits the named entry, since Element clicks the first
        ' div that the selector finds.
        chrome.WaitFor("$('#divLookup:visible div').first().text() == '" & name & "'")
        chrome.Click("#divLookup div")
    End Sub

    Private Shared Function Selected(ByVal page As Browser, ByVal id As String) As String
        ' Returns the markup from the select's id up to its closing tag, so the pattern can match
        ' only that select's options.
        Dim start As Integer = page.Html.IndexOf("id=""" & id & """")
        Return page.Html.Substring(start, page.Html.IndexOf("</select>", start) - start)
    End Function
End Class
