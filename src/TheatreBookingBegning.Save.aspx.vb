' Saves theatre bookings for a patient from a repeater of surgery rows, and pre-fills that
' repeater from a pending surgery request. On save, the click handler first validates the
' page-level fields (patient, theatre, table). It then walks each booking row, validating it and
' building a TheaterBookDTO with nested diagnosis and equipment lists. The whole list goes to
' TheaterBLL.SaveTheaterBooking with a PendingSurreqDTO header, and the saved rows are re-read by
' booking serial and rebound to both booking repeaters. LoadMutipleSurSelection reads the
' surgeries of one pending request: several open a selection dialog, while a single one becomes
' one booking row bound directly.
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Reflection

Partial Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Server-side handles for markup controls. The visible doctor, theatre and table text boxes
    ''' pair with hidden inputs that hold the selected codes, and the save logic validates and reads
    ''' the hidden codes rather than the typed text.
    ''' </summary>
    Protected WithEvents DivRightCloseButton11 As HtmlGenericControl
    Protected WithEvents divPtNo As HtmlGenericControl
    Protected WithEvents txtPatid As HtmlInputText
    Protected WithEvents DivIpNo As HtmlGenericControl
    Protected WithEvents txtBookDoctor As HtmlInputText
    Protected WithEvents hidDocode As HtmlInputHidden
    Protected WithEvents HidVisitKey As HtmlInputHidden
    Protected WithEvents HidUniqVisitNo As HtmlInputHidden
    Protected WithEvents txtTheatre As HtmlInputText
    Protected WithEvents hidTheatreCode As HtmlInputHidden
    Protected WithEvents txtThTable As HtmlInputText
    Protected WithEvents hidThTable As HtmlInputHidden
    ''' <summary>
    ''' Page-level request serial number, used as the fallback SR_SLNO for any booking row whose own
    ''' hidSrSlno is empty.
    ''' </summary>
    Protected WithEvents hidsrcslno As HtmlInputHidden
    ''' <summary>
    ''' rptBooking holds one item per surgery and is the source read on save; rptBookingDetHead is
    ''' bound to the same data table whenever rptBooking is bound in this class.
    ''' </summary>
    Protected WithEvents rptBooking As Repeater
    Protected WithEvents rptBookingDetHead As Repeater
    Protected WithEvents btnSave As HtmlInputButton
    Protected WithEvents rptSurgeryList As Repeater

    ''' <summary>
    ''' Validates the form and saves every booking row in one call. The button is disabled on entry,
    ''' and because each early Exit Sub still runs the Finally block, it is re-enabled on every
    ''' path, exceptions included.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.ServerClick
        Try
            btnSave.Disabled = True
            Dim objTheaterBLL As New TheaterBLL


            Dim _obPend As New PendingSurreqDTO

            ' Rejects the save when the displayed patient number is empty, before any other field
            ' is checked.
            If divPtNo.InnerText.Trim = "" Then
                _genFn.RunScript(Me, "ShowError('Warning','Please enter a valid patient ID');", True)
                txtPatid.Focus()

                Exit Sub

            End If


            Dim PriSurgery As Boolean = False

            ' Theatre and table are checked through their hidden codes, so text typed into the box
            ' without picking an item fails here.
            If hidTheatreCode.Value.Trim.Length <= 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','Please select any theatre');", True)
                txtTheatre.Focus()
                btnSave.Disabled = False

                ' This Frmpage pattern recurs after most warnings: for PendSurReq and Direct
                ' nothing extra runs, while for any other or missing value a script hides the
                ' DivHead and DivRightCloseButton11 elements.
                If Request("Frmpage") = "PendSurReq" Then
                ElseIf Request("Frmpage") = "Direct" Then
                Else
                    _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                End If

                Exit Sub

            End If

            If hidThTable.Value.Trim.Length <= 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','OT Table cannot be blank');", True)
                txtThTable.Focus()
                btnSave.Disabled = False

                If Request("Frmpage") = "PendSurReq" Then
                ElseIf Request("Frmpage") = "Direct" Then
                Else
                    _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                End If

                Exit Sub

            End If

            ' Header for the save: status 'S' and the hospital code taken from session.
            _obPend.Status = "S"c
            _obPend.MHCode = Session("HoCode")
            ' When the page was opened with a Pt_No query value, the displayed patient number is
            ' used; otherwise the typed patient ID is used.
            If Not IsNothing(Request("Pt_No")) Then
                _obPend.PT_NO = divPtNo.InnerText.Trim

            Else
                _obPend.PT_NO = txtPatid.Value.Trim
            End If



            If _obPend.PT_NO.Trim.Length <= 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','Patient ID cannot be blank')", False)
                txtPatid.Focus()
                Exit Sub
            End If

            _obPend.IP_NO = DivIpNo.InnerText.Trim
            _obPend.VisitKey = HidVisitKey.Value.Trim
            _obPend.VisitKeyUnique = HidUniqVisitNo.Value.Trim

            ' Cmodule overrides the visit identifiers read from the hidden fields. WE keeps only
            ' the query VisitNo and clears IP_NO; WI keeps only the query IpNo and clears
            ' VisitKey; any other value leaves the hidden-field values in place.
            If Request("Cmodule") = "WE" Then
                _obPend.IP_NO = ""
                _obPend.VisitKey = Request("VisitNo")
            ElseIf Request("Cmodule") = "WI" Then
                _obPend.IP_NO = Request("IpNo")
                _obPend.VisitKey = ""

            End If

            Dim _lst As New List(Of TheaterBookDTO)
            Dim rptItem As RepeaterItem
            ' Each row must have a surgery code, duration, start time and end time. The first
            ' empty field found aborts the whole save, so the list is never sent with only some
            ' rows.
            For Each rptItem In rptBooking.Items
                If TryCast(rptItem.FindControl("hidItemSurCode"), HtmlInputHidden).Value.Trim = "" Then
                    _genFn.RunScript(Me, "ShowError('Warning','Surgery cannot be blank');", True)
                    TryCast(rptItem.FindControl("txtItemSurgery"), HtmlInputText).Focus()
                    btnSave.Disabled = False

                    If Request("Frmpage") = "PendSurReq" Then
                    ElseIf Request("Frmpage") = "Direct" Then
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                    End If

                    Exit Sub

                End If


                If TryCast(rptItem.FindControl("txtItemDuration"), HtmlInputText).Value.Trim = "" Then
                    _genFn.RunScript(Me, "ShowError('Warning','Duration cannot be blank');", True)
                    TryCast(rptItem.FindControl("txtItemDuration"), HtmlInputText).Focus()
                    btnSave.Disabled = False
                    If Request("Frmpage") = "PendSurReq" Then
                    ElseIf Request("Frmpage") = "Direct" Then
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                    End If

                    Exit Sub

                End If


                If TryCast(rptItem.FindControl("txtItemScheTime"), HtmlInputText).Value.Trim = "" Then
                    _genFn.RunScript(Me, "ShowError('Warning','Schedule time cannot be blank');", True)
                    TryCast(rptItem.FindControl("txtItemScheTime"), HtmlInputText).Focus()
                    btnSave.Disabled = False
                    If Request("Frmpage") = "PendSurReq" Then
                    ElseIf Request("Frmpage") = "Direct" Then
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                    End If

                    Exit Sub

                End If

                If TryCast(rptItem.FindControl("txtItemSchedEndTime"), HtmlInputText).Value.Trim = "" Then
                    _genFn.RunScript(Me, "ShowError('Warning','Approximate schedule end time cannot be blank');", True)
                    TryCast(rptItem.FindControl("txtItemSchedEndTime"), HtmlInputText).Focus()
                    btnSave.Disabled = False
                    If Request("Frmpage") = "PendSurReq" Then
                    ElseIf Request("Frmpage") = "Direct" Then
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                    End If

                    Exit Sub

                End If
                Dim rptDiagnosis As Repeater
                Dim dtlobj As New TheaterBookDTO
                Dim _SurgerydiagList As New List(Of SurgeryDignosisDTO)
                With dtlobj

                    Dim frdate As DateTime
                    Dim todate As DateTime
                    ' Both times are parsed with a day/month/year, 12-hour clock and AM/PM
                    ' pattern. Text that does not match throws, and the outer Catch turns that
                    ' into a logged generic error rather than a field warning.
                    If _genFn.ConvertToDate(TryCast(rptItem.FindControl("txtItemScheTime"), HtmlInputText).Value.Trim, frdate, "dd/MM/yyyy hh:mm tt") = False Then
                        btnSave.Disabled = False


                        If Request("Frmpage") = "PendSurReq" Then
                        ElseIf Request("Frmpage") = "Direct" Then
                        Else
                            _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                        End If

                        Throw New Exception("Error on Schedule Start Time")
                    End If

                    If _genFn.ConvertToDate(TryCast(rptItem.FindControl("txtItemSchedEndTime"), HtmlInputText).Value.Trim, todate, "dd/MM/yyyy hh:mm tt") = False Then
                        btnSave.Disabled = False
                        If Request("Frmpage") = "PendSurReq" Then
                        ElseIf Request("Frmpage") = "Direct" Then
                        Else
                            _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                        End If

                        Throw New Exception("Error on Schedule Start Time")
                    End If

                    ' The row serial falls back to the page-level one; for example, an empty
                    ' hidSrSlno with hidsrcslno 'S10' gives SR_SLNO 'S10'.
                    .SR_SLNO = If(TryCast(rptItem.FindControl("hidSrSlno"), HtmlInputHidden).Value.Trim.Length = 0, hidsrcslno.Value.Trim, TryCast(rptItem.FindControl("hidSrSlno"), HtmlInputHidden).Value.Trim)
                    .BookDate = frdate
                    .AproxSchEndTime = todate
                    .Duration = TryCast(rptItem.FindControl("txtItemDuration"), HtmlInputText).Value.Trim
                    .IC_CODE = TryCast(rptItem.FindControl("hidItemICD"), HtmlInputHidden).Value.Trim
                    .Priority = CType(rptItem.FindControl("cmbItemPriority"), HtmlSelect).Value
                    .SrCode = TryCast(rptItem.FindControl("hidItemSurCode"), HtmlInputHidden).Value.Trim
                    .An_Code = TryCast(rptItem.FindControl("hidItemAnsType"), HtmlInputHidden).Value.Trim
                    .TH_CODE = hidTheatreCode.Value.Trim
                    .TablSlno = hidThTable.Value.Trim
                    ' TBSLNO and TBSLNOUnique carry the booking serials stored in the row's hidden
                    ' inputs; the same hidHeadTbslno value is also stamped on each equipment entry
                    ' below.
                    .TBSLNO = CType(rptItem.FindControl("hidHeadTbslno"), HtmlInputHidden).Value
                    .TBSLNOUnique = CType(rptItem.FindControl("hdnItemUniqSlno"), HtmlInputHidden).Value

                    ' Any row flagged 'Y' sets PriSurgery, which is checked after the loop so that
                    ' a save needs at least one primary surgery.
                    .PrimarySurgery = TryCast(rptItem.FindControl("hdnItemPrimary"), HtmlInputHidden).Value
                    If .PrimarySurgery = "Y" Then
                        PriSurgery = True
                    End If

                    ' The doctor is a page-level field but is checked inside the loop, so an empty
                    ' doctor code aborts on the first row. This exit does not run the Frmpage
                    ' script.
                    If hidDocode.Value.Trim.Length <= 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','Doctor cannot be blank');", True)
                        txtBookDoctor.Focus()
                        Exit Sub


                    End If

                    .Do_Code = hidDocode.Value.Trim
                    ' Saved and Removed come from hidden per-row flags and are passed to the save
                    ' as read.
                    .Saved = CType(rptItem.FindControl("hidSaved"), HtmlInputHidden).Value.Trim
                    .Removed = CType(rptItem.FindControl("hidRemoved"), HtmlInputHidden).Value.Trim
                    .Remarks = TryCast(rptItem.FindControl("txtItemRemarks"), HtmlInputText).Value.Trim
                    ' Each checkbox becomes the string 'Y' when checked and 'N' otherwise.
                    .Emergency = If(TryCast(rptItem.FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = True, "Y", "N")
                    .Reschedule = If(TryCast(rptItem.FindControl("ChkReschedule"), HtmlInputCheckBox).Checked = True, "Y", "N")
                    .PacDone = If(TryCast(rptItem.FindControl("chkPacDone"), HtmlInputCheckBox).Checked = True, "Y", "N")
                    ' Single quotes in the free-text areas are doubled, so it's becomes it''s
                    ' before the value reaches the DTO.
                    .MajorComplications = TryCast(rptItem.FindControl("txtItemComplications"), HtmlTextArea).Value.Replace("'", "''")
                    .OtherDiagnosis = TryCast(rptItem.FindControl("txtItemOtherDiagnosis"), HtmlTextArea).Value.Replace("'", "''")
                    rptDiagnosis = TryCast(rptItem.FindControl("RptDiagnosis"), Repeater)
                    Dim i As Integer
                    ' One SurgeryDignosisDTO is built per row of the nested diagnosis repeater.
                    ' Level and type are converted from the drop-down values to Integer, so a
                    ' non-numeric selected value throws into the Catch.
                    For i = 0 To rptDiagnosis.Items.Count - 1
                        Dim _dtlsdiag As New SurgeryDignosisDTO
                        _dtlsdiag.ICCode = CType(rptDiagnosis.Items(i).FindControl("hidDiagCode"), HtmlInputHidden).Value.Trim
                        _dtlsdiag.ICCVersion = CType(rptDiagnosis.Items(i).FindControl("hidDiagVersion"), HtmlInputHidden).Value.Trim
                        _dtlsdiag.MultiHospitalCode = Session("HoCode")
                        ' The patient number here is the text box value as is, and the serial is
                        ' the row's resolved SR_SLNO from above.
                        _dtlsdiag.Ptno = txtPatid.Value
                        _dtlsdiag.SdnPrimary = CType(CType(rptDiagnosis.Items(i).FindControl("cmbDiagLevel"), DropDownList).SelectedValue, Integer)
                        _dtlsdiag.SdnReport = CType(CType(rptDiagnosis.Items(i).FindControl("cmbDiagType"), DropDownList).SelectedValue, Integer)
                        _dtlsdiag.SrCode = TryCast(rptItem.FindControl("hidItemSurCode"), HtmlInputHidden).Value.Trim
                        _dtlsdiag.SrSlno = .SR_SLNO
                        _dtlsdiag.UserCode = Session("UserCode")
                        _SurgerydiagList.Add(_dtlsdiag)
                    Next
                    .DiagnosisList = _SurgerydiagList


                    Dim _EquipList As New List(Of ResourcesAssignmentDto)
                    Dim rptEquipment As Repeater

                    rptEquipment = TryCast(rptItem.FindControl("rptEquipment"), Repeater)

                    ' Each equipment row becomes an 'EQ' resource assignment with priority order
                    ' 0, linked to the row's booking serial and stamped with the session user and
                    ' hospital.
                    For j As Integer = 0 To rptEquipment.Items.Count - 1
                        Dim EquipReq As New ResourcesAssignmentDto
                        EquipReq.TheatBookSlNo = CType(rptItem.FindControl("hidHeadTbslno"), HtmlInputHidden).Value
                        EquipReq.ResourceType = "EQ"
                        EquipReq.EquipmentCode = CType(rptEquipment.Items(j).FindControl("hdnEquipmentCode"), HtmlInputHidden).Value
                        EquipReq.PriorityOrder = 0
                        EquipReq.UserCode = Session("UserCode")
                        EquipReq.HoCode = Session("HoCode")
                        _EquipList.Add(EquipReq)
                    Next

                    .EquipmentList = _EquipList

                End With

                _lst.Add(dtlobj)
            Next
            ' An empty booking repeater produces no DTOs and stops here.
            If _lst.Count <= 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','No Schedule found for saving');", True)
                btnSave.Disabled = False
                If Request("Frmpage") = "PendSurReq" Then
                ElseIf Request("Frmpage") = "Direct" Then
                Else
                    _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                End If
                btnSave.Disabled = False

                Exit Sub
            End If

            If PriSurgery = False Then
                _genFn.RunScript(Me, "ShowError('Warning','Please set one surgery as primary');", True)
                btnSave.Disabled = False
                Exit Sub
            End If

            ' The BLL returns the saved list. Nothing is treated as failure and leaves the form as
            ' entered, with the repeaters unchanged.
            _lst = objTheaterBLL.SaveTheaterBooking(_lst, _obPend)
            If IsNothing(_lst) = True Then
                _genFn.RunScript(Me, "ShowError('Error','Error on save');", True)
                If Request("Frmpage") = "PendSurReq" Then
                ElseIf Request("Frmpage") = "Direct" Then
                Else
                    _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

                End If

                Exit Sub
            End If

            _genFn.RunScript(Me, "ShowError('Info','Data saved successfully');", True)
            ' Clears the session copy of entered data only after a successful save.
            Session("EnteredData") = Nothing
            If Request("Frmpage") = "PendSurReq" Then
            ElseIf Request("Frmpage") = "Direct" Then
            Else
                _genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)

            End If

            ' Builds a quoted, comma-separated serial list with quotes doubled; for example, rows
            ' TB1 and TB2 give 'TB1','TB2' once the trailing comma is trimmed.
            Dim tbslnos As String = ""
            For Each x As TheaterBookDTO In _lst
                tbslnos = tbslnos & "'" & Replace(x.TBSLNO, "'", "''") & "',"
            Next
            ' The saved bookings are re-read by those serials and rebound to both repeaters, so
            ' the page then shows the values returned for those serials.
            _dt = _TheaterBLL.GetBookingDetailsWithTbslno(tbslnos.TrimEnd(","c), Session("HoCode"), "", "", "")
            rptBooking.DataSource = _dt
            rptBooking.DataBind()
            rptBookingDetHead.DataSource = _dt
            rptBookingDetHead.DataBind()
            btnSave.Disabled = False
        Catch ex As Exception
            ' Any exception, including the date parse errors thrown above, is logged with the
            ' method name and request URL, and the user sees only a generic error.
            _genFn.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Error ');", True)
        Finally
            btnSave.Disabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Loads the surgeries of one pending request identified by uniqSrSlno. More than one row goes
    ''' to a selection list and dialog; exactly one becomes the single booking row; none leaves the
    ''' page unchanged.
    ''' </summary>
    Private Sub LoadMutipleSurSelection(uniqSrSlno As String)
        Dim _TheaterBLL As New TheaterBLL
        Dim DtMulSurgery As DataTable
        Try
            DtMulSurgery = _TheaterBLL.GetSurgeryDetailsFromPendingList(uniqSrSlno)

            Dim _dt As DataTable

            ' Works on a copy, so the added Remarks and TBC_RESCHEDULE columns do not change
            ' DtMulSurgery, whose row count still decides the branch below.
            _dt = DtMulSurgery.Copy
            _dt.Columns.Add("Remarks")

            _dt.Columns.Add("TBC_RESCHEDULE")

            For Each dr As DataRow In _dt.Rows

                Dim RemarksPend As String = ""
                Dim ReschedulePend As String = "N"
                Dim dtPend As DataTable
                ' Looks up each surgery's pending requisition by SR_SLNO, with quotes doubled in
                ' the filter. When none is found, Remarks stays empty and reschedule stays 'N'; a
                ' null Remarks also becomes empty.
                dtPend = New TheaterBLL().GetSurgeryPendingRequesition(" and SR_SLNO ='" & Replace(dr.Item("SR_SLNO").Trim, "'", "''") & "' ")
                If dtPend.Rows.Count > 0 Then
                    If Not IsDBNull(dtPend.Rows(0)("Remarks")) Then
                        RemarksPend = dtPend.Rows(0)("Remarks")
                    Else
                        RemarksPend = ""
                    End If
                    ReschedulePend = dtPend.Rows(0)("SRC_RESCHEDULE")
                Else

                End If
                dr("Remarks") = RemarksPend
                dr("TBC_RESCHEDULE") = ReschedulePend
            Next

            ' Several surgeries are bound to rptSurgeryList and the dialog is opened through
            ' SetDialog, returning without filling the booking repeaters.
            If DtMulSurgery.Rows.Count > 1 Then
                rptSurgeryList.DataSource = _dt
                rptSurgeryList.DataBind()

                _genFn.RunScript(Me, "SetDialog();", True)
                Return
            ElseIf _dt.Rows.Count > 0 Then
                ' Builds a booking table that is bound to both booking repeaters, then fills one
                ' row from the first surgery.
                Dim _dtBook As New DataTable

                _dtBook.Columns.Add("SurgCode")
                _dtBook.Columns.Add("SugeryName")
                _dtBook.Columns.Add("Duration")
                _dtBook.Columns.Add("ScheStrTime")
                _dtBook.Columns.Add("ScheEndTime")
                _dtBook.Columns.Add("ICDCode")
                _dtBook.Columns.Add("ICDCodeHi")
                _dtBook.Columns.Add("DiagCode")
                _dtBook.Columns.Add("Diagnosis")
                _dtBook.Columns.Add("Priority")
                _dtBook.Columns.Add("TB_SLNO")
                _dtBook.Columns.Add("Saved")
                _dtBook.Columns.Add("Removed")
                _dtBook.Columns.Add("Remarks")
                _dtBook.Columns.Add("SR_SLNO")
                _dtBook.Columns.Add("Emergency")
                _dtBook.Columns.Add("TBC_RESCHEDULE")
                _dtBook.Columns.Add("PacDone")
                _dtBook.Columns.Add("An_Code")
                _dtBook.Columns.Add("Anc_Desc")
                _dtBook.Columns.Add("THEATRENAME")
                _dtBook.Columns.Add("TABLENAME")
                _dtBook.Columns.Add("THCODE")
                _dtBook.Columns.Add("TBCODE")
                _dtBook.Columns.Add("TBC_STATUS")
                _dtBook.Columns.Add("EQUIPMENT")
                _dtBook.Columns.Add("MAJOR_COMPLICTN")
                _dtBook.Columns.Add("OtherDiagnosis")
                _dtBook.Columns.Add("SurgeryFreeText")
                _dtBook.Columns.Add("tbSlnoUniq")
                _dtBook.Columns.Add("PrimarySurgery")



                Dim Priority As Integer
                Priority = 1

                Dim _dtrow As DataRow
                _dtrow = _dtBook.NewRow()
                _dtrow("SurgCode") = DtMulSurgery.Rows(0)("SR_CODE")
                _dtrow("SugeryName") = DtMulSurgery.Rows(0)("SRC_DESC")
                _dtrow("Duration") = DtMulSurgery.Rows(0)("SRN_HOURS")
                ' Start is the requested surgery date, and the end adds SRN_HOURS hours, so a
                ' 10:00 AM start with 2.5 hours gives 12:30 PM. Both are formatted with the same
                ' pattern btnSave_ServerClick parses back.
                Dim SurgeryDt As DateTime = DtMulSurgery.Rows(0)("RQ_SURDATE")

                _dtrow("ScheStrTime") = SurgeryDt.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                _dtrow("ScheEndTime") = SurgeryDt.AddHours(DtMulSurgery.Rows(0)("SRN_HOURS")).ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                _dtrow("ICDCode") = ""
                _dtrow("ICDCodeHi") = ""
                _dtrow("Diagnosis") = ""
                _dtrow("DiagCode") = ""
                ' New row defaults: priority 1, not yet saved or removed, no booking serial, no
                ' emergency, and PAC not done.
                _dtrow("Priority") = Priority
                _dtrow("Saved") = 0
                _dtrow("Removed") = 0
                _dtrow("TB_SLNO") = ""
                ' Remarks is taken from the copied table, where the loop above filled it from the
                ' pending requisition.
                _dtrow("Remarks") = _dt.Rows(0)("Remarks")
                _dtrow("Emergency") = "N"
                _dtrow("TBC_RESCHEDULE") = DtMulSurgery.Rows(0)("SRC_RESCHEDULE")
                _dtrow("SR_SLNO") = DtMulSurgery.Rows(0)("SR_SLNO")
                _dtrow("An_Code") = DtMulSurgery.Rows(0)("An_Code")
                _dtrow("Anc_Desc") = DtMulSurgery.Rows(0)("Anc_Desc")
                _dtrow("SurgeryFreeText") = DtMulSurgery.Rows(0)("SurgeryFreeText").ToString
                _dtrow("tbSlnoUniq") = DtMulSurgery.Rows(0)("tbSlnoUniq").ToString
                _dtrow("PrimarySurgery") = DtMulSurgery.Rows(0)("PrimarySurgery").ToString
                _dtrow("PacDone") = "N"
                _dtBook.Rows.Add(_dtrow)
                _dtBook.AcceptChanges()

                rptBooking.DataSource = _dtBook
                rptBooking.DataBind()
                rptBookingDetHead.DataSource = _dtBook
                rptBookingDetHead.DataBind()
                ' The script clicks the edit image of the first booking row and moves focus to the
                ' theatre box.
                _genFn.RunScript(Me, "$('[id^=rptBooking_][id$=_imgEdit_0]').trigger('click');$('#txtTheatre').focus();$('#btnSave').prop('diabled',true);", True)
            Else

            End If

        Catch ex As Exception
            ' Errors are logged with the method name and URL and shown to the user as a generic
            ' message.
            _genFn.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Error  ');", True)
        End Try
    End Sub
End Class
