Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core


Partial Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page
    'page load

    Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Every request, first load or postback, starts with the session check, before any query
        ' string or session value is read.
        _genFn.CheckSession()
        If Not Page.IsPostBack Then
            ' Clears the entered data kept in session so that a new visit to the page does not
            ' start with values from an earlier one.
            Session("EnteredData") = Nothing
            Try
                btnPendingRequest.Visible = False
                divPrevSurgery.Visible = False

                Dim _dtDefaultOutlet As DataTable
                ' The outlet row for the session's HoCode supplies the edit block days. If that
                ' row is missing or its column is null, 0 is stored instead, so the lock check in
                ' the third mode works with a value of 0.
                _dtDefaultOutlet = New TheaterBLL().DefaultOutlet(Session("HoCode"))
                Dim BlockDays As Integer = 0
                If _dtDefaultOutlet.Rows.Count > 0 Then
                    If IsDBNull(_dtDefaultOutlet.Rows(0).Item("MHN_THEATEDITBLOCKDAYS")) = False Then
                        ' The hidden field stores the value as trimmed text. Val at the lock check
                        ' later turns it back into a number of days.
                        HidBlockDays.Value = Trim(_dtDefaultOutlet.Rows(0).Item("MHN_THEATEDITBLOCKDAYS").ToString())
                    Else
                        HidBlockDays.Value = BlockDays
                    End If
                Else
                    HidBlockDays.Value = BlockDays
                End If
                '==============================================================================
                Dim sSrSlno As String = ""
                ' Len returns 0 for Nothing in VB, so a missing SrSlno parameter leaves sSrSlno as
                ' the empty string.
                If Len(Request("SrSlno")) > 0 Then
                    sSrSlno = Request("SrSlno")
                End If

                Dim sUniSrSlno As String = ""
                sUniSrSlno = Request("UniSrSlno")

                ' Frmpage chooses one of three modes. "PendSurReq" fills the form from a pending
                ' surgery request, "Direct" starts a booking for a patient, and any other value,
                ' including none, opens an existing booking by Tbslno.
                If Request("Frmpage") = "PendSurReq" Then
                    divPrevSurgery.Visible = True
                    btnPendingRequest.Visible = True
                    If sSrSlno <> "" Then
                        LoadMutipleSurSelection(sUniSrSlno)
                        LoadHead(sSrSlno, "")
                    ElseIf Not IsNothing(sUniSrSlno) Then
                        LoadMutipleSurSelection(sUniSrSlno)
                        LoadHead(sUniSrSlno, "")

                    End If

                    If Not IsNothing(Request("tbl")) Then
                        ' IIf evaluates both of its arguments. That is harmless here only because
                        ' the enclosing check has already ruled out a missing tbl parameter.
                        hidThTable.Value = IIf((Request("tbl").Trim().Length > 0), Request("tbl").Trim(), "")
                    End If
                    If Not IsNothing(Request("thtr")) Then
                        hidTheatreCode.Value = IIf((Request("thtr").Trim().Length > 0), Request("thtr").Trim(), "")
                    End If

                    If (hidThTable.Value.Trim().Length > 0) Then

                        ' All tables for the theatre code are fetched, and the one matching the
                        ' tbl code is then picked out in memory. If no row matches, txtThTable
                        ' keeps its markup value.
                        Dim _dtTheaterTableDetails As DataTable = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetTheatreTableDetails("", hidTheatreCode.Value.Trim())
                        ' Single quotes in the code are doubled so the value stays inside the
                        ' quoted literal of the DataTable.Select filter expression.
                        Dim _drTheaterTable() As DataRow = _dtTheaterTableDetails.Select("[OT_CODE]='" & hidThTable.Value.Trim().Replace("'", "''") & "'")


                        If (_drTheaterTable.Count > 0) Then
                            txtThTable.Value = _drTheaterTable(0).Item("OTC_DESC").ToString().Trim()
                        End If

                    End If

                    If (hidTheatreCode.Value.Trim().Length > 0) Then

                        ' The theatre description is found the same way, by filtering the full
                        ' theatre list on TH_CODE and taking the first match.
                        Dim _dtTheaterDetails As DataTable = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetTheatreDetails("")
                        Dim _drTheater() As DataRow = _dtTheaterDetails.Select("[TH_CODE]='" & hidTheatreCode.Value.Trim().Replace("'", "''") & "'")


                        If (_drTheater.Count > 0) Then
                            txtTheatre.Value = _drTheater(0).Item("THC_DESC").ToString().Trim()
                        End If

                    End If


                    If Not IsNothing(Request("time")) Then
                        ' Binding both repeaters to an empty table makes them render their header
                        ' templates. The header fields filled below live in that template.
                        _dt = New DataTable
                        rptBooking.DataSource = _dt
                        rptBooking.DataBind()
                        rptBookingDetHead.DataSource = _dt
                        rptBookingDetHead.DataBind()
                        Dim FrmHrs As Date
                        If Request("time").Trim().Length > 0 Then
                            ' With no data rows, Controls(0) of the repeater is its header item.
                            ' This chain therefore depends on the header being the first control
                            ' in the markup.
                            With rptBooking.Controls(0).Controls(0)

                                CType(.FindControl("txtShFrmTime"), HtmlInputText).Value = Request("time")

                            End With
                            ' The time parameter is parsed with the same day/month/year 12-hour
                            ' pattern used to format the end time. If time is empty, FrmHrs keeps
                            ' its default Date value.
                            _genFn.ConvertToDate(Request("time").Trim(), FrmHrs, "dd/MM/yyyy hh:mm tt")
                        End If
                        _dt.Clear()
                        ' The request number is appended as a quoted filter fragment, with single
                        ' quotes doubled, and passed to the pending-requisition query.
                        _dt = _TheaterBLL.GetSurgeryPendingRequesition(" and SR_SLNO ='" & sSrSlno.Trim().Replace("'", "''") & "' ")

                        hidsrcslno.Value = sSrSlno

                        If _dt.Rows.Count > 0 Then

                            With rptBooking.Controls(0).Controls(0)
                                'TO PUT DIRECTHLY AS PER THE SURGERY REQUEST NOTE
                                If _dt.Rows(0).Item("SR_CODE").ToString() = "" Then
                                    ' A request with no surgery code only carries free text. That
                                    ' text goes into the label and the surgery box stays enabled
                                    ' for a code to be chosen. With a code present, the
                                    ' description is filled in and the box is locked.
                                    CType(.FindControl("divSurgeryText"), Label).Text = _dt.Rows(0).Item("SRC_DESC").ToString()
                                    CType(.FindControl("txtHeadSurgery"), HtmlInputText).Disabled = False
                                Else
                                    CType(.FindControl("txtHeadSurgery"), HtmlInputText).Value = _dt.Rows(0).Item("SRC_DESC").ToString()
                                    CType(.FindControl("txtHeadSurgery"), HtmlInputText).Disabled = True
                                End If
                                CType(.FindControl("hidHeadSurCode"), HtmlInputHidden).Value = _dt.Rows(0).Item("SR_CODE").ToString()
                                ' A null SRN_HOURS is treated as 0, so the end time then equals
                                ' the start time.
                                Dim _duration As Object = IIf(IsDBNull(_dt.Rows(0).Item("SRN_HOURS")) = True, 0, _dt.Rows(0).Item("SRN_HOURS"))
                                CType(.FindControl("txtDuration"), HtmlInputText).Value = _duration
                                ' The end time is the start plus the request's hours. For example,
                                ' a start of 09:30 AM with SRN_HOURS of 2.5 gives Val = 2.5 and an
                                ' end of 12:00 PM.
                                Dim EndHrs As Date = FrmHrs.AddHours(Val(_duration))
                                CType(.FindControl("txtSchedEndTime"), HtmlInputText).Value = _genFn.GetDateString(EndHrs, "dd/MM/yyyy hh:mm tt")
                                CType(.FindControl("txtRemarks"), HtmlInputText).Value = IIf(IsDBNull(_dt.Rows(0).Item("Remarks")) = False, _dt.Rows(0).Item("Remarks").ToString(), "")
                                ' Only the exact value "N" leaves the box unchecked. An empty or
                                ' any other value checks it.
                                CType(.FindControl("chkReschedule"), HtmlInputCheckBox).Checked = IIf(_dt.Rows(0).Item("SRC_RESCHEDULE").ToString() = "N", False, True)
                                CType(.FindControl("HidSrslno"), HtmlInputHidden).Value = _dt.Rows(0).Item("SR_SLNO").ToString()
                                CType(.FindControl("chkHeadPrimary"), HtmlInputCheckBox).Checked = IIf(_dt.Rows(0).Item("PRIMARYSURGERY").ToString() = "N", False, True)
                                CType(.FindControl("txtRemarks"), HtmlInputText).Disabled = True
                                CType(.FindControl("txtAnsType"), HtmlInputText).Value = _dt.Rows(0).Item("Anc_Desc").ToString()
                                CType(.FindControl("hidAnsType"), HtmlInputHidden).Value = _dt.Rows(0).Item("An_Code").ToString()
                                ' Val turns an empty or non-numeric priority into 0 before it is
                                ' set as the selected value of the priority dropdown.
                                CType(.FindControl("cmbHeadPriority"), HtmlSelect).Value = Val(_dt.Rows(0).Item("PRN_PRIORITYSLNO").ToString())
                            End With
                        End If
                    End If

                    'CUSTOMIZING EQUIPMENT

                    Dim RptEquip As New Repeater
                    Dim _dtEquip As DataTable
                    ' The equipment repeater is nested in the booking header template, so it can
                    ' only be found after rptBooking has been bound.
                    RptEquip = CType(rptBooking.Controls(0).Controls(0).FindControl("rptEquipmentHead"), Repeater)

                    _dtEquip = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetEquipmentAssignmentsBySrNo(Session("HoCode"), sSrSlno)
                    ' The equipment list is bound only when assignments exist. Otherwise the
                    ' nested repeater stays unbound.
                    If _dtEquip.Rows.Count > 0 Then
                        RptEquip.DataSource = _dtEquip
                        RptEquip.DataBind()
                    End If
                    ' In this mode the form is filled for viewing the request, and the save button
                    ' is turned off.
                    btnSave.Disabled = True
                    ' Page=BK hides the title and the right close button. Other callers show both.
                    If Request("Page") = "BK" Then
                        divTitle.Visible = False
                        DivRightCloseButton11.Visible = False
                    Else
                        divTitle.Visible = True
                        DivRightCloseButton11.Visible = True
                    End If


                ElseIf Request("Frmpage") = "Direct" Then
                    Dim Pt_no As String = ""
                    Pt_no = Request("Pt_No")
                    ' With a patient number the patient is loaded and the free patient-id input is
                    ' hidden. Without one, the input is shown and the number display is hidden.
                    If Not IsNothing(Pt_no) Then
                        LoadPatient(Pt_no)
                        txtPatid.Visible = False
                    Else
                        txtPatid.Visible = True
                        divPtNo.Visible = False
                    End If

                    If Not IsNothing(Request("tbl")) Then
                        hidThTable.Value = IIf((Request("tbl").Trim().Length > 0), Request("tbl").Trim(), "")
                    End If
                    If Not IsNothing(Request("thtr")) Then
                        hidTheatreCode.Value = IIf((Request("thtr").Trim().Length > 0), Request("thtr").Trim(), "")
                    End If

                    If (hidThTable.Value.Trim().Length > 0) Then

                        Dim _dtTheaterTableDetails As DataTable = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetTheatreTableDetails("", hidTheatreCode.Value.Trim())
                        Dim _drTheaterTable() As DataRow = _dtTheaterTableDetails.Select("[OT_CODE]='" & hidThTable.Value.Trim().Replace("'", "''") & "'")


                        If (_drTheaterTable.Count > 0) Then
                            txtThTable.Value = _drTheaterTable(0).Item("OTC_DESC").ToString().Trim()
                        End If

                    End If

                    If (hidTheatreCode.Value.Trim().Length > 0) Then

                        Dim _dtTheaterDetails As DataTable = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetTheatreDetails("")
                        Dim _drTheater() As DataRow = _dtTheaterDetails.Select("[TH_CODE]='" & hidTheatreCode.Value.Trim().Replace("'", "''") & "'")


                        If (_drTheater.Count > 0) Then
                            txtTheatre.Value = _drTheater(0).Item("THC_DESC").ToString().Trim()
                        End If

                    End If

                    _dt = New DataTable
                    ' In VB, Nothing compares equal to "", so a missing Pt_no skips the query and
                    ' both repeaters bind to an empty table.
                    If Request("Pt_no") <> "" Then
                        _dt = _TheaterBLL.GetBookingDetailsWithTbslno("", Session("HoCode"), Request("Pt_no"), Request("DoCode"), "")
                    End If

                    rptBooking.DataSource = _dt
                    rptBooking.DataBind()
                    rptBookingDetHead.DataSource = _dt
                    rptBookingDetHead.DataBind()
                    ' The start time is written into the header template only after binding,
                    ' because the header controls do not exist before DataBind.
                    If IsNothing(Request("time")) = False Then
                        If Request("time").Trim().Length > 0 Then
                            With rptBooking.Controls(0).Controls(0)
                                CType(.FindControl("txtShFrmTime"), HtmlInputText).Value = (Request("time")).Trim()

                            End With
                        End If
                    End If
                    ' For Cmodule WE or WI, the doctor named by DoCode is locked in, and that
                    ' doctor's default theatre and anaesthesia are preset.
                    If Request("Cmodule") = "WE" Or Request("Cmodule") = "WI" Then
                        divTitle.Visible = True
                        DivRightCloseButton11.Visible = False
                        ' This local _dt hides the page-level _dt inside the block, so the table
                        ' already bound to the repeaters is not affected.
                        Dim _dt As DataTable
                        Dim _objRefBll As New ObservationNotesBLL
                        _dt = _objRefBll.GetDoctorList(Request("DoCode"))
                        If _dt.Rows.Count > 0 Then
                            hidDocode.Value = Request("DoCode")
                            txtBookDoctor.Value = _dt.Rows(0).Item("DOC_NAME").ToString()
                            txtBookDoctor.Disabled = True
                        End If
                        'SET ORDER THEATRE DEFAULT VALUE
                        Dim _objTheaterBLL As New TheaterBLL()
                        ' Clear and Reset act on the doctor-list table before the variable is
                        ' pointed at the default-theatre result.
                        _dt.Clear()
                        _dt.Reset()
                        _dt = _objTheaterBLL.GetDefaultTheatreDrWise(Request("DoCode"))
                        If _dt.Rows.Count > 0 Then
                            If IsDBNull(_dt.Rows(0).Item("THC_DESC")) = False Then
                                txtTheatre.Value = _dt.Rows(0).Item("THC_DESC").ToString()
                                hidTheatreCode.Value = _dt.Rows(0).Item("TH_CODE").ToString()
                                ' Focus moves to the theatre table input because the theatre
                                ' itself has just been filled in.
                                txtThTable.Focus()
                            End If
                            If IsDBNull(_dt.Rows(0).Item("ANC_DESC")) = False Then


                                CType(rptBooking.Controls(0).Controls(0).FindControl("txtAnsType"), HtmlInputText).Value = _dt.Rows(0).Item("ANC_DESC").ToString()
                                CType(rptBooking.Controls(0).Controls(0).FindControl("hidAnsType"), HtmlInputHidden).Value = _dt.Rows(0).Item("AN_CODE").ToString()

                            End If
                        End If
                    ElseIf Request("Page") = "BK" Then
                        divTitle.Visible = False
                        DivRightCloseButton11.Visible = False
                    Else
                        divTitle.Visible = True
                        DivRightCloseButton11.Visible = True
                    End If
                Else
                    'for bk page or from day care page 20/nov/12
                    btnclose.Visible = False
                    ' In this mode an existing booking is identified by Tbslno, and the patient by
                    ' Pt_No.
                    Dim sTBSLNo As String = Request("Tbslno")
                    Dim Pt_no As String = ""
                    Pt_no = Request("Pt_No")

                    ' This is another local table that hides the page-level _dt. Everything in
                    ' this mode works on it.
                    Dim _dt As New DataTable
                    Dim _PatientBLL As New PatientBLL
                    Dim _crBooking As New Criteria
                    Dim _objTheaterBLL As New TheaterBLL()


                    ' If Pt_No is missing, nothing is loaded and only the close-button and margin
                    ' steps at the end run.
                    If Not IsNothing(Pt_no) Then
                        _crBooking.Add("PtNo", "=", Pt_no.Trim(), "AND")
                        _dt = _PatientBLL.RetrieveAsDt(_crBooking, "", "")
                        If _dt.Rows.Count > 0 Then


                            divPtNo.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PtNo")) = True, "", _dt.Rows(0).Item("PtNo"))
                            txtPatid.Value = IIf(IsDBNull(_dt.Rows(0).Item("PtNo")) = True, "", _dt.Rows(0).Item("PtNo"))
                            divPtName.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PtFullName")) = True, "", _dt.Rows(0).Item("PtFullName"))
                            Dim Address As Object = IIf(IsDBNull(_dt.Rows(0).Item("PtAddress1")) = True, "", _dt.Rows(0).Item("PtAddress1")) & "," & _
                                                  IIf(IsDBNull(_dt.Rows(0).Item("PtAddress2")) = True, "", _dt.Rows(0).Item("PtAddress2")) & "," & _
                                                  IIf(IsDBNull(_dt.Rows(0).Item("PtAddress3")) = True, "", _dt.Rows(0).Item("PtAddress3")) & "," & _
                                                  IIf(IsDBNull(_dt.Rows(0).Item("PtAddress4")) = True, "", _dt.Rows(0).Item("PtAddress4"))
                            ' Empty address parts leave runs of commas, which are collapsed and
                            ' trimmed. For example, "A,,,D" becomes "A,D", and "A,,," becomes "A,"
                            ' and then "A". All periods are also removed.
                            DivAddress.InnerText = Address.ToString().Replace(",,,", ",").Replace(",,", ",").Trim(","c).Replace(".", "")


                            DivAgeGender.InnerText = _dt.Rows(0).Item("PtAge") & "/" & _dt.Rows(0).Item("PtGender")

                            ' The booking number is passed wrapped in single quotes, with inner
                            ' quotes doubled.
                            _dt = _objTheaterBLL.GetBookingDetailsWithTbslno("'" & Replace(sTBSLNo, "'", "''") & "'", Session("HoCode"), "", "", "")
                            If _dt.Rows.Count > 0 Then
                                If IsDBNull(_dt.Rows(0).Item("DO_CODE")) = False Then
                                    hidDocode.Value = _dt.Rows(0).Item("DO_CODE")
                                    DivDoctor.InnerText = _dt.Rows(0).Item("DOC_NAME")
                                Else
                                    ' A booking without a doctor shows the doctor input instead of
                                    ' the doctor name, so one can be entered.
                                    DivDoctor.Visible = False
                                    txtBookDoctor.Visible = True
                                    txtBookDoctor.Focus()

                                End If
                                Dim PType As String = ""

                                If IsDBNull(_dt.Rows(0).Item("PAT_TYPE")) = False Then
                                    ' PAT_TYPE is trimmed and upper-cased, so "i " and "I" both
                                    ' match "I" below.
                                    PType = UCase(Trim(_dt.Rows(0).Item("PAT_TYPE")))
                                End If
                                If IsDBNull(_dt.Rows(0).Item("IP_NO")) = False Then
                                    If Len(PType) > 0 Then
                                        If PType = "I" Then
                                            ' For type "I", IP_NO is shown and used to look up the
                                            ' bed and room. For type "O", it is only kept in
                                            ' HidVisitKey. Other types leave IP_NO unused.
                                            DivIpNo.InnerText = _dt.Rows(0).Item("IP_NO")

                                            Dim _dtBedRoom As New DataTable
                                            If _dt.Rows(0).Item("IP_NO").Trim.Length > 0 Then
                                                If (Len(PType) > 0) Then
                                                    If (PType = "I") Then
                                                        _dtBedRoom = _objTheaterBLL.GetBedAndRoomDetails(_dt.Rows(0).Item("IP_NO"))

                                                        If _dtBedRoom.Rows.Count > 0 Then
                                                            DivBed.InnerText = _dtBedRoom.Rows(0).Item("BDC_NO")
                                                            DivRoomtype.InnerText = _dtBedRoom.Rows(0).Item("RTC_DESC")
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        ElseIf PType = "O" Then
                                            HidVisitKey.Value = _dt.Rows(0).Item("IP_NO")
                                        End If
                                    End If

                                End If


                                ' The booking status is kept in ViewState so it is still available
                                ' on later postbacks.
                                Me.ViewState("BookStatus") = _dt.Rows(0).Item("TBC_STATUS")
                                ' Only a status of "SRC" is checked for the edit lock.
                                If _dt.Rows(0).Item("TBC_STATUS").ToString() = "SRC" Then
                                    If IsDBNull(_dt.Rows(0).Item("TBD_ENDDATE")) = False Then
                                        Dim detTbdEndDate As Date = CType(_dt.Rows(0).Item("TBD_ENDDATE"), Date)
                                        ' The lock starts once today is past the end date plus the
                                        ' block days. For example, with an end on a Monday and
                                        ' block days of 2, the limit is Wednesday at the same
                                        ' time. Today, being midnight, passes it only from
                                        ' Thursday.
                                        detTbdEndDate = detTbdEndDate.AddDays(Val(HidBlockDays.Value))

                                        If Date.Today > detTbdEndDate Then
                                            ' The selectors match the ids the repeater generates
                                            ' (a prefix of rptBooking_ and a control-name suffix),
                                            ' so every row's add, edit and time controls are
                                            ' hidden or disabled on the client. Save is also
                                            ' turned off on the server.
                                            _genFn.RunScript(Me, "$('[id^=rptBooking_][id$=_imgAdd]').hide();$('.clsEditSurgery,.clsAddDiag').hide();", True)
                                            _genFn.RunScript(Me, "$('[id^=rptBooking_][id$=_txtShFrmTime],[id^=rptBooking_][id$=_txtSchedEndTime]').attr('disabled','disabled');", True)
                                            btnSave.Disabled = True
                                        End If

                                    End If
                                End If
                            End If
                            ' Both repeaters are bound to the booking rows, or to an empty table
                            ' if none were found, whenever the patient exists.
                            rptBooking.DataSource = _dt
                            rptBooking.DataBind()
                            rptBookingDetHead.DataSource = _dt
                            rptBookingDetHead.DataBind()
                            If _dt.Rows.Count > 0 Then
                                txtTheatre.Value = _dt.Rows(0).Item("THC_DESC")
                                hidTheatreCode.Value = _dt.Rows(0).Item("TH_CODE")
                                txtThTable.Value = IIf(IsDBNull(_dt.Rows(0).Item("OTC_DESC")) = True, "", _dt.Rows(0).Item("OTC_DESC"))
                                hidThTable.Value = IIf(IsDBNull(_dt.Rows(0).Item("OT_CODE")) = True, "", _dt.Rows(0).Item("OT_CODE"))
                                ' The theatre and table come from the booking's first row.
                                ' LoadHead then receives that row's request number with "Y".
                                LoadHead(_dt.Rows(0).Item("SR_SLNO").ToString(), "Y")
                            End If

                            ' Each booking row's delete button is hidden, so rows of an existing
                            ' booking cannot be removed here.
                            For i As Integer = 0 To rptBooking.Items.Count - 1
                                With rptBooking
                                    CType(.Items(i).FindControl("imgDel"), ImageButton).Visible = False
                                End With
                            Next
                        End If
                    End If
                    DivRightCloseButton11.Visible = False
                    _genFn.RunScript(Me, "$('#SummaryDiv').css('margin-top','30px');", True)
                End If
            Catch ex As Exception
                ' The log records the method name, the exception message and the raw URL. The user
                ' then sees a generic error dialog, and processing continues with the step below.
                _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                _genFn.RunScript(Me, "ShowError('Error','Error');", True)
            End Try
            ' When no booking rows were bound, the header's primary-surgery checkbox is checked on
            ' the client. This also runs after an exception.
            If rptBooking.Items.Count < 1 Then
                _genFn.RunScript(Me, "$('[id^=rptBooking_][id$=_chkHeadPrimary]').prop('checked',true);", True)
            End If
        Else
            ' On postbacks none of the loading above runs. The script only readjusts the heights.
            _genFn.RunScript(Me, "SetHeights();", False)
        End If
        ' This check sits outside the postback test, so pages opened with Page=BK get the margin
        ' fix on every request.
        If Request("Page") = "BK" Then
            _genFn.RunScript(Me, "SetMarginTop();", True)

        End If

    End Sub


End Class
