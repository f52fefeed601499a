' Handles the commands raised by the surgery booking repeater. Its header row holds the entry
' fields for one surgery, and its items list the surgeries already added. AddRow validates the
' header entry, rebuilds a DataTable from every posted item, then either overwrites the row under
' edit or appends a new one, and rebinds both rptBooking and rptBookingDetHead. EditItem copies
' one item back into the header fields, DeleteItem rebuilds the list without the chosen row or
' with it flagged as removed, and AddEquipment appends to the header's equipment list. Edit state
' passes between postbacks in hdnMode ("E" while editing) and hidSlno (the hidItemSlno of the row
' under edit): EditItem sets both, and AddRow and DeleteItem clear them. The list exists only in
' the posted controls, so each command rebuilds it from rptBooking.Items, and any exception is
' logged and shown as a generic error.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System
Imports Cylaza.Mediware.CAS.Domain

Public Partial Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page

    Implements System.Web.SessionState.IRequiresSessionState

    'Surgery add and edit for parent and child rows
    Protected Sub rptBooking_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptBooking.ItemCommand
        ' Used only for the vacancy lookup on the parent surgery. The back-time lookup further
        ' down creates its own TheaterBLL instance.
        Dim objTheaterBLL As Cylaza.Mediware.CAS.Domain.TheaterBLL
        Dim drSurgery As DataRow
        ' Every column is added without a type, so each is a String column. Flags such as Saved
        ' and Removed therefore hold text, and the Select filters below match on that text. AddRow
        ' and DeleteItem fill this same shape and bind it to the repeaters.
        Dim dtSurgery As New DataTable
        objTheaterBLL = New Cylaza.Mediware.CAS.Domain.TheaterBLL

        ' Runs before any command is examined, so every branch below depends on it returning
        ' normally.
        _genFn.CheckSession()

        dtSurgery.Columns.Add("SurgCode")
        dtSurgery.Columns.Add("SugeryName")
        dtSurgery.Columns.Add("Duration")
        dtSurgery.Columns.Add("ScheStrTime")
        dtSurgery.Columns.Add("ScheEndTime")
        dtSurgery.Columns.Add("ICDCode")
        dtSurgery.Columns.Add("ICDCodeHi")
        dtSurgery.Columns.Add("DiagCode")
        dtSurgery.Columns.Add("Diagnosis")
        dtSurgery.Columns.Add("Priority")
        dtSurgery.Columns.Add("TB_SLNO")
        dtSurgery.Columns.Add("SR_SLNO")
        dtSurgery.Columns.Add("An_Code")
        dtSurgery.Columns.Add("Anc_Desc")
        dtSurgery.Columns.Add("Saved")
        dtSurgery.Columns.Add("Removed")
        dtSurgery.Columns.Add("Index")
        dtSurgery.Columns.Add("Remarks")
        dtSurgery.Columns.Add("Emergency")
        dtSurgery.Columns.Add("TBC_RESCHEDULE")
        dtSurgery.Columns.Add("PacDone")
        dtSurgery.Columns.Add("THEATRENAME")
        dtSurgery.Columns.Add("TABLENAME")
        dtSurgery.Columns.Add("THCODE")
        dtSurgery.Columns.Add("TBCODE")
        dtSurgery.Columns.Add("TBC_STATUS")
        dtSurgery.Columns.Add("EQUIPMENT")
        dtSurgery.Columns.Add("MAJOR_COMPLICTN")
        dtSurgery.Columns.Add("OtherDiagnosis")
        dtSurgery.Columns.Add("SurgeryFreeText")
        dtSurgery.Columns.Add("tbSlnoUniq")
        dtSurgery.Columns.Add("PrimarySurgery")

        Try
            ' Command names come from the buttons in the repeater's header and items. A name that
            ' matches no Case does nothing beyond the session check.
            Select Case e.CommandName
                Case "AddRow"

                    ' The hide script runs for every Frmpage value except PendSurReq and Direct,
                    ' including when the parameter is absent. The same test is repeated in
                    ' DeleteItem and EditItem.
                    If Request("Frmpage") = "PendSurReq" Then
                    ElseIf Request("Frmpage") = "Direct" Then
                        'Do Nothing
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();" & _
                                              "$('#DivRightCloseButton11').hide();", True)
                    End If


                    ' Each validation below shows a warning, focuses the offending field and exits
                    ' before dtSurgery is filled or any repeater is rebound. The list on screen
                    ' therefore stays exactly as it was posted.
                    If hidTheatreCode.Value.Trim.Length <= 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please select any theatre');", True)
                        txtTheatre.Focus()
                        Exit Sub
                    End If

                    If hidThTable.Value.Trim.Length <= 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','OT Table Cannot be Blank ');", True)
                        txtThTable.Focus()
                        Exit Sub
                    End If

                    ' rptBooking.Controls(0).Controls(0) sits inside the header item, so
                    ' FindControl on it resolves the header's entry fields rather than those of a
                    ' listed row.
                    If CType(rptBooking.Controls(0).Controls(0).FindControl("hidHeadSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim = "" Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please select any surgery');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtHeadSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If CType(rptBooking.Controls(0).Controls(0).FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim = "" Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please enter duration');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim = "" Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please enter schedule time');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If CType(rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim = "" Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please enter approximate schedule end time');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    ' Val reads leading digits only and returns 0 when there are none. For
                    ' example, "abc" gives 0 and is rejected here, while "30min" gives 30 and
                    ' passes.
                    If Val(CType(rptBooking.Controls(0).Controls(0).FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim) <= 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','Surgery duration should be greater than zero ');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    'Anaesthesia
                    If CType(rptBooking.Controls(0).Controls(0).FindControl("hidAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Trim = "" Then
                        _genFn.RunScript(Me, "ShowError('Warning','Please select any Anaesthesia Type');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If


                    Dim objValueHead As Object

                    Dim schStartTime As DateTime
                    Dim schEndTime As DateTime

                    ' The text must match dd/MM/yyyy hh:mm tt exactly. A failed parse throws,
                    ' which ends in the Catch block, so the user sees only the generic error
                    ' instead of a field warning.
                    If Not _genFn.ConvertToDate(CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim, schStartTime, "dd/MM/yyyy hh:mm tt") Then
                        Throw New Exception("Invalid Schedule From Time")
                    End If

                    If Not _genFn.ConvertToDate(CType(rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim, schEndTime, "dd/MM/yyyy hh:mm tt") Then
                        Throw New Exception("Invalid Schedule End Time")
                    End If

                    'Theater Backtime checinking 
                    Dim dtDefaultOutlet As DataTable
                    ' Reads the outlet settings for the session's HoCode. Only
                    ' MHN_THEATEDITBLOCKDAYS from the first row is used.
                    dtDefaultOutlet = New TheaterBLL().DefaultOutlet(Session("HoCode"))

                    ' When there is no row, or the column is DBNull, this stays 0 and the cutoff
                    ' below is today's date.
                    Dim iNoOfDays As Integer = 0
                    If dtDefaultOutlet.Rows.Count > 0 Then
                        If Not IsDBNull(dtDefaultOutlet.Rows(0)("MHN_THEATEDITBLOCKDAYS")) Then
                            ' The trimmed text is converted implicitly to Integer. A non-numeric
                            ' value fails that conversion and ends in the Catch block.
                            iNoOfDays = Trim(dtDefaultOutlet.Rows(0)("MHN_THEATEDITBLOCKDAYS").ToString)
                        End If
                    End If
                    ' Only dates are compared, so times of day are ignored. Example: with 3 block
                    ' days and today the 10th, the cutoff is the 7th. A start on the 7th gives 0
                    ' and passes, and a start on the 6th gives -1 and is rejected.
                    Dim iFutureFrom As Integer = schStartTime.Date.CompareTo(System.DateTime.Now.AddDays(iNoOfDays * -1).Date)
                    Dim iFutureEnd As Integer = schEndTime.Date.CompareTo(System.DateTime.Now.AddDays(iNoOfDays * -1).Date)

                    ' The start and end checks are separate so that the warning names the field
                    ' that falls before the cutoff.
                    If iFutureFrom < 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','Schedule time should be greater than parameter back time');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If iFutureEnd < 0 Then
                        _genFn.RunScript(Me, "ShowError('Warning','Schedule approx. end time should be greater than parameter back time');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    ' The comparison is strict, so an end equal to the start passes this check.
                    If schStartTime > schEndTime Then
                        _genFn.RunScript(Me, "ShowError('Warning','Approx. end time should be greater than start date');", True)
                        CType(rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                        Exit Sub
                    End If

                    '-------  Parent surgery validation
                    If CType(rptBooking.Controls(0).Controls(0).FindControl("chkHeadPrimary"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True And _
                        CType(rptBooking.Controls(0).Controls(0).FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "" Then
                        ' The vacancy lookup runs only for a primary surgery whose hidHeadTbslno
                        ' is empty. It receives the table code, both times, the header's unique
                        ' number and the patient id.
                        objValueHead = objTheaterBLL.GetTheaterVecantDetails(hidThTable.Value.Trim, schStartTime, schEndTime, CType(rptBooking.Controls(0).Controls(0).FindControl("hdnHeadUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, Me.txtPatid.Value.Trim)

                        ' A String return is taken as the refusal text and shown as the warning.
                        ' Any other return type lets the add continue.
                        If TypeOf objValueHead Is String Then
                            _genFn.RunScript(Me, "ShowError('Warning','" & objValueHead & "');", True)
                            CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End If

                    '----- For the child

                    Dim chilSurTime As DateTime
                    Dim chiEndTime As DateTime
                    Dim chilScheEndTime As String
                    Dim chilScheTime As String
                    ' Every listed row is rebuilt from its posted controls while the overlap test
                    ' runs against it. A malformed time on any listed row throws and aborts the
                    ' whole add.
                    For i As Integer = 0 To rptBooking.Items.Count - 1
                        ' The row is detached until Rows.Add below. An Exit Sub inside the overlap
                        ' test simply discards it along with the table.
                        drSurgery = dtSurgery.NewRow
                        chilScheTime = CType(rptBooking.Items(i).FindControl("txtItemScheTime"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        chilScheEndTime = CType(rptBooking.Items(i).FindControl("txtItemSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value

                        If Not _genFn.ConvertToDate(chilScheTime.Trim, chilSurTime, "dd/MM/yyyy hh:mm tt") Then
                            Throw New Exception("Invalid Schedule From Time")
                        End If
                        If Not _genFn.ConvertToDate(chilScheEndTime.Trim, chiEndTime, "dd/MM/yyyy hh:mm tt") Then
                            Throw New Exception("Invalid Schedule End Time")
                        End If
                        '----  Child Surgery Validation
                        If hidSlno.Value.Trim.Length > 0 Then
                        ElseIf CType(rptBooking.Controls(0).Controls(0).FindControl("chkHeadPrimary"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True And _
                            CType(rptBooking.Items(i).FindControl("hidRemoved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value <> "1" Then
                            ' Both bounds are inclusive, so a new start equal to a listed row's
                            ' end counts as an overlap. For example, a listed row ending at 11:00
                            ' rejects a new start at 11:00. This test runs only for a primary
                            ' surgery and only when no row is being edited (hidSlno is empty).
                            ' Rows flagged as removed take no part. A new span that starts
                            ' before a listed row and ends in or after it overlaps at its end.
                            If schStartTime >= chilSurTime And schStartTime <= chiEndTime Then
                                _genFn.RunScript(Me, "ShowError('Warning','Schedule start time overlapped with another date');", False)
                                CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            ElseIf schEndTime >= chilSurTime And schStartTime <= chiEndTime Then
                                _genFn.RunScript(Me, "ShowError('Warning','Approximate schedule end time overlapped with another date');", False)
                                CType(rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Focus()
                                Exit Sub
                            End If
                        End If
                        ' Listed rows are copied through unchanged, so only the header entry
                        ' changes the list in this command.
                        drSurgery("SurgCode") = CType(rptBooking.Items(i).FindControl("hidItemSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("SugeryName") = CType(rptBooking.Items(i).FindControl("txtItemSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("Duration") = CType(rptBooking.Items(i).FindControl("txtItemDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("ScheStrTime") = CType(rptBooking.Items(i).FindControl("txtItemScheTime"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("ScheEndTime") = CType(rptBooking.Items(i).FindControl("txtItemSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("ICDCode") = CType(rptBooking.Items(i).FindControl("txtItemICDCode"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("ICDCodeHi") = CType(rptBooking.Items(i).FindControl("hidItemICD"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("Diagnosis") = CType(rptBooking.Items(i).FindControl("txtItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drSurgery("DiagCode") = CType(rptBooking.Items(i).FindControl("hidItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("Priority") = CType(rptBooking.Items(i).FindControl("cmbItemPriority"), System.Web.UI.HtmlControls.HtmlSelect).Value
                        drSurgery("Saved") = CType(rptBooking.Items(i).FindControl("hidSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("Removed") = CType(rptBooking.Items(i).FindControl("hidRemoved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                        drSurgery("TB_SLNO") = CType(rptBooking.Items(i).FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("SR_SLNO") = CType(rptBooking.Items(i).FindControl("HidSrslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        ' Index carries hidItemSlno, which is the value that hidSlno and the edit
                        ' and delete command arguments are compared with.
                        drSurgery("Index") = CType(rptBooking.Items(i).FindControl("hidItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                        drSurgery("Remarks") = CType(rptBooking.Items(i).FindControl("txtItemRemarks"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        ' Check boxes are stored as "Y" or "N" text, the same convention the
                        ' header row uses below.
                        If CType(rptBooking.Items(i).FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                            drSurgery("Emergency") = "Y"
                        Else
                            drSurgery("Emergency") = "N"
                        End If
                        If CType(rptBooking.Items(i).FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                            drSurgery("TBC_RESCHEDULE") = "Y"
                        Else
                            drSurgery("TBC_RESCHEDULE") = "N"
                        End If

                        If CType(rptBooking.Items(i).FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                            drSurgery("PacDone") = "Y"
                        Else
                            drSurgery("PacDone") = "N"
                        End If

                        drSurgery("An_Code") = CType(rptBooking.Items(i).FindControl("hidItemAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("Anc_Desc") = CType(rptBooking.Items(i).FindControl("txtItemAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Value

                        drSurgery("THEATRENAME") = CType(rptBooking.Items(i).FindControl("hdnTheater"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("THCODE") = CType(rptBooking.Items(i).FindControl("hdnTheaterCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("TABLENAME") = CType(rptBooking.Items(i).FindControl("hdnTable"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("TBCODE") = CType(rptBooking.Items(i).FindControl("hdnTableCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("TBC_STATUS") = CType(rptBooking.Items(i).FindControl("hdnStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                        drSurgery("MAJOR_COMPLICTN") = CType(rptBooking.Items(i).FindControl("txtItemComplications"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                        drSurgery("OtherDiagnosis") = CType(rptBooking.Items(i).FindControl("txtItemOtherDiagnosis"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                        drSurgery("SurgeryFreeText") = CType(rptBooking.Items(i).FindControl("txtItemSurgeryFreeText"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                        drSurgery("tbSlnoUniq") = CType(rptBooking.Items(i).FindControl("hdnItemUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        drSurgery("PrimarySurgery") = CType(rptBooking.Items(i).FindControl("hdnItemPrimary"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                        dtSurgery.Rows.Add(drSurgery)

                    Next

                    '----Parent only
                    Dim thControl As Control
                    ' thControl is the same header container used in the checks above. It is held
                    ' in a variable for the long run of assignments that follows.
                    thControl = rptBooking.Controls(0).Controls(0)

                    drSurgery = dtSurgery.NewRow

                    ' Chooses the row the header entry goes into. Example: after EditItem on row
                    ' "2", hdnMode is "E" and Index='2' matches, so that existing row is
                    ' overwritten in place. For a fresh add, hidSlno is empty, no row has Index
                    ' '', and a new row is created instead.
                    If dtSurgery.Select("Index='" & hidSlno.Value.Trim & "'").Count <> 0 And _
                hdnMode.Value = "E" Then

                        ' FirstOrDefault returns the row object that is already in dtSurgery, so
                        ' the assignments below update it without another Rows.Add.
                        drSurgery = dtSurgery.Select("Index='" & hidSlno.Value.Trim & "'").FirstOrDefault

                    ElseIf dtSurgery.Select("Index='" & hidSlno.Value.Trim & "'").Count = 0 Or _
                        dtSurgery.Select("Index='" & hidSlno.Value.Trim & "' AND Removed=1").Count <> 0 Then

                        ' A fresh entry starts unsaved and not removed. This is also the path
                        ' taken when the matching row had been flagged Removed=1, so the edit
                        ' becomes a new row.
                        drSurgery = dtSurgery.NewRow
                        drSurgery("Saved") = 0
                        drSurgery("Removed") = 0

                    End If
                    drSurgery("SurgCode") = CType(thControl.FindControl("hidHeadSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("SugeryName") = CType(thControl.FindControl("txtHeadSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Value
                    drSurgery("Duration") = CType(thControl.FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value
                    ' Times are written back from the parsed DateTime values in the same format,
                    ' so the loop above and EditItem can parse them again on a later postback.
                    drSurgery("ScheStrTime") = New GenFunction().GetDateString(schStartTime, "dd/MM/yyyy hh:mm tt")
                    drSurgery("ScheEndTime") = New GenFunction().GetDateString(schEndTime, "dd/MM/yyyy hh:mm tt")
                    drSurgery("ICDCode") = CType(thControl.FindControl("txtICDCode"), System.Web.UI.HtmlControls.HtmlInputText).Value
                    drSurgery("ICDCodeHi") = CType(thControl.FindControl("hidICD"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("Diagnosis") = CType(thControl.FindControl("txtDiagnosis"), System.Web.UI.HtmlControls.HtmlInputText).Value
                    drSurgery("DiagCode") = CType(thControl.FindControl("hidDiagnosis"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("Priority") = CType(thControl.FindControl("cmbHeadPriority"), System.Web.UI.HtmlControls.HtmlSelect).Value
                    ' TB_SLNO and SR_SLNO come from the header's hidden fields, which EditItem
                    ' fills from the edited row. On a fresh add they keep whatever the header
                    ' held.
                    drSurgery("TB_SLNO") = CType(rptBooking.Controls(0).Controls(0).FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("Remarks") = CType(rptBooking.Controls(0).Controls(0).FindControl("txtRemarks"), System.Web.UI.HtmlControls.HtmlInputText).Value

                    If CType(thControl.FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                        drSurgery("Emergency") = "Y"
                    Else
                        drSurgery("Emergency") = "N"
                    End If
                    If CType(thControl.FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                        drSurgery("TBC_RESCHEDULE") = "Y"
                    Else
                        drSurgery("TBC_RESCHEDULE") = "N"
                    End If

                    drSurgery("An_Code") = CType(thControl.FindControl("hidAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("Anc_Desc") = CType(thControl.FindControl("txtAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Value
                    drSurgery("SR_SLNO") = CType(rptBooking.Controls(0).Controls(0).FindControl("HidSrslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value


                    ' Uses the same condition as the branch above, so only a newly created row is
                    ' added. An edited row is already in the table.
                    If dtSurgery.Select("Index='" & hidSlno.Value.Trim & "'").Count = 0 Or _
                        dtSurgery.Select("Index='" & hidSlno.Value.Trim & "' AND Removed=1").Count <> 0 Then
                        dtSurgery.Rows.Add(drSurgery)
                    End If

                    ' hidSlno is cleared after the target row has been chosen. The assignments
                    ' that follow still reach drSurgery, because it is the same row object now
                    ' held by the table.
                    hidSlno.Value = ""

                    ' Theatre and table are taken from the page-level fields, so an edited row
                    ' takes the currently selected theatre and table, not the ones it had before.
                    drSurgery("PacDone") = If(CType(thControl.FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True, "Y", "N")
                    drSurgery("THEATRENAME") = txtTheatre.Value
                    drSurgery("THCODE") = hidTheatreCode.Value
                    drSurgery("TABLENAME") = txtThTable.Value
                    drSurgery("TBCODE") = hidThTable.Value

                    drSurgery("TBC_STATUS") = CType(thControl.FindControl("hdnSurgeryStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("MAJOR_COMPLICTN") = CType(thControl.FindControl("txtComplications"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                    drSurgery("OtherDiagnosis") = CType(thControl.FindControl("txtOtherDiagnosis"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                    ' HtmlDecode reverses the HtmlEncode that EditItem applies when it loads the
                    ' free text into this label.
                    drSurgery("SurgeryFreeText") = HttpUtility.HtmlDecode(CType(thControl.FindControl("divSurgeryText"), System.Web.UI.WebControls.Label).Text)
                    drSurgery("tbSlnoUniq") = CType(thControl.FindControl("hdnHeadUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    drSurgery("PrimarySurgery") = IIf(CType(thControl.FindControl("chkHeadPrimary"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True, "Y", "N")

                    ' Both repeaters are bound to the same table, so the list and
                    ' rptBookingDetHead always show the same rows after an add.
                    dtSurgery.AcceptChanges()
                    rptBooking.DataSource = dtSurgery
                    rptBooking.DataBind()

                    rptBookingDetHead.DataSource = dtSurgery
                    rptBookingDetHead.DataBind()

                    ' Clearing the mode ends edit mode. Together with the cleared hidSlno, this
                    ' means the next add creates a new row unless EditItem runs first.
                    hdnMode.Value = ""
                    btnSave.Disabled = False
                    ''''''''''''''''''''''''''' Equipment Starts

                    Dim dtEquip As New DataTable
                    Dim drEquip As DataRow
                    Dim rptEquipment As Repeater
                    ' e.Item is the item that raised AddRow. Its rptEquipmentHead holds the
                    ' equipment gathered for the entry being added.
                    rptEquipment = e.Item.FindControl("rptEquipmentHead")

                    dtEquip.Columns.Add("EQ_NAME")
                    dtEquip.Columns.Add("EQ_CODE")

                    ' Each iteration overwrites this value, so it ends as the hdnItemSlno of the
                    ' last equipment row. Val gives 0 when that field is empty, and the value also
                    ' stays 0 when there is no equipment.
                    Dim EQItemSlno As Integer
                    With rptEquipment
                        dtEquip.Clear()
                        For j As Integer = 0 To .Items.Count - 1
                            drEquip = dtEquip.NewRow
                            drEquip("EQ_NAME") = CType(.Items(j).FindControl("lblEqName"), System.Web.UI.WebControls.Label).Text
                            drEquip("EQ_CODE") = CType(.Items(j).FindControl("hdnEquipmentCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            EQItemSlno = Val(CType(.Items(j).FindControl("hdnItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                            dtEquip.Rows.Add(drEquip)
                        Next
                    End With

                    ''0 Means the Parent Surgery checking code starts

                    If EQItemSlno = 0 Then
                        ' Items.Count is read after the rebind above, so it includes the row just
                        ' added. Example: with two rows listed and a new one added, the equipment
                        ' goes to the item whose hidItemSlno is 3.
                        EQItemSlno = rptBooking.Items.Count
                    Else
                        'Nop
                    End If
                    '/0 Means the Parent Surgery checking code ends

                    '----------------------
                    With rptBooking
                        For i As Integer = 0 To rptBooking.Items.Count - 1

                            ' Only the item whose number matches receives the collected equipment.
                            ' The matching rows are compared by Val on both sides, so "03" and "3"
                            ' match.
                            If Val(CType(.Items(i).FindControl("hidItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) = EQItemSlno Then

                                Dim rptEquipmentBooking As Repeater
                                rptEquipmentBooking = CType(.Items(i).FindControl("rptEquipment"), Repeater)
                                ' This dtEquip has no ItemSlno column, unlike the table that
                                ' AddEquipment builds.
                                rptEquipmentBooking.DataSource = dtEquip
                                rptEquipmentBooking.DataBind()
                            End If
                        Next
                    End With
                    '----------------------

                    ''''''''''''''''''''''''''' Equipment Ends

                Case "DeleteItem"
                    ' Clearing the mode and the edited row's number here means an add after a
                    ' delete always creates a new row, rather than overwriting the row that was
                    ' being edited.
                    hdnMode.Value = ""
                    hidSlno.Value = ""

                    If Request("Frmpage") = "PendSurReq" Then
                        'Nothing
                    ElseIf Request("Frmpage") = "Direct" Then
                        'Donothing()
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();" & _
                                              "$('#DivRightCloseButton11').hide();", True)
                    End If

                    ' DeleteItem rebuilds the list from the posted items in the same way AddRow
                    ' does, but it runs no validation.
                    Dim sSaved As String
                    Dim sItemSlno As String
                    With rptBooking
                        dtSurgery.Clear()
                        For i As Integer = 0 To rptBooking.Items.Count - 1
                            sItemSlno = CType(.Items(i).FindControl("hidItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            sSaved = CType(.Items(i).FindControl("hidSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            ' The row is kept unless it is the target and unsaved. Example:
                            ' deleting "2" drops an unsaved row 2 entirely, keeps a saved row 2
                            ' flagged Removed=1, and copies every other row unchanged. Or does not
                            ' short-circuit, so both sides are always evaluated.
                            If e.CommandArgument <> sItemSlno Or _
                               sSaved = 1 Then

                                drSurgery = dtSurgery.NewRow
                                drSurgery("SurgCode") = CType(.Items(i).FindControl("hidItemSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("SugeryName") = CType(.Items(i).FindControl("txtItemSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("Duration") = CType(.Items(i).FindControl("txtItemDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("ScheStrTime") = CType(.Items(i).FindControl("txtItemScheTime"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("ScheEndTime") = CType(.Items(i).FindControl("txtItemSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("ICDCode") = CType(.Items(i).FindControl("txtItemICDCode"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("ICDCodeHi") = CType(.Items(i).FindControl("hidItemICD"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("Diagnosis") = CType(.Items(i).FindControl("txtItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("DiagCode") = CType(.Items(i).FindControl("hidItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("Priority") = CType(.Items(i).FindControl("cmbItemPriority"), System.Web.UI.HtmlControls.HtmlSelect).Value
                                drSurgery("Remarks") = CType(.Items(i).FindControl("txtItemRemarks"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("SR_SLNO") = CType(.Items(i).FindControl("HidSrslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                If CType(.Items(i).FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                                    drSurgery("Emergency") = "Y"
                                Else
                                    drSurgery("Emergency") = "N"
                                End If
                                If CType(.Items(i).FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                                    drSurgery("TBC_RESCHEDULE") = "Y"
                                Else
                                    drSurgery("TBC_RESCHEDULE") = "N"
                                End If
                                drSurgery("MAJOR_COMPLICTN") = CType(.Items(i).FindControl("txtItemComplications"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                                drSurgery("OtherDiagnosis") = CType(.Items(i).FindControl("txtItemOtherDiagnosis"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                                drSurgery("SurgeryFreeText") = CType(.Items(i).FindControl("txtItemSurgeryFreeText"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                                drSurgery("tbSlnoUniq") = CType(.Items(i).FindControl("hdnItemUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("PrimarySurgery") = CType(.Items(i).FindControl("hdnItemPrimary"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                drSurgery("An_Code") = CType(.Items(i).FindControl("hidItemAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("Anc_Desc") = CType(.Items(i).FindControl("txtItemAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                drSurgery("TB_SLNO") = CType(.Items(i).FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("Saved") = CType(.Items(i).FindControl("hidSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                ' Flagging a saved row as removed, instead of dropping it, keeps
                                ' it in the list. The AddRow overlap test skips such rows, and its
                                ' Select treats them as not matching an edit.
                                If e.CommandArgument = CType(.Items(i).FindControl("hidItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value Then
                                    drSurgery("Removed") = 1
                                Else
                                    drSurgery("Removed") = CType(.Items(i).FindControl("hidRemoved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                End If

                                ' Saved is assigned a second time with the same value as above, so
                                ' the result is unchanged.
                                drSurgery("Saved") = CType(.Items(i).FindControl("hidSaved"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                drSurgery("PacDone") = If(CType(.Items(i).FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True, "Y", "N")
                                drSurgery("THEATRENAME") = CType(.Items(i).FindControl("hdnTheater"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("THCODE") = CType(.Items(i).FindControl("hdnTheaterCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("TABLENAME") = CType(.Items(i).FindControl("hdnTable"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("TBCODE") = CType(.Items(i).FindControl("hdnTableCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                drSurgery("TBC_STATUS") = CType(.Items(i).FindControl("hdnStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                dtSurgery.Rows.Add(drSurgery)
                            End If
                        Next
                    End With
                    ' After the rebind, an unsaved deleted row is gone from both repeaters, while
                    ' a flagged saved row is still bound with Removed set to 1.
                    dtSurgery.AcceptChanges()
                    rptBooking.DataSource = dtSurgery
                    rptBooking.DataBind()

                    rptBookingDetHead.DataSource = dtSurgery
                    rptBookingDetHead.DataBind()
                Case "EditItem"
                    ' Makes the header's imgAdd button visible so the edited values can be
                    ' submitted through AddRow.
                    CType(rptBooking.Controls(0).Controls(0).FindControl("imgAdd"), System.Web.UI.WebControls.Button).Visible = True

                    If Request("Frmpage") = "PendSurReq" Then
                        'Nothing
                    ElseIf Request("Frmpage") = "Direct" Then
                        'Donothing()
                    Else
                        _genFn.RunScript(Me, "$('#DivHead').hide();" & _
                                              "$('#DivRightCloseButton11').hide();", True)
                    End If

                    ' With hdnMode "E" and hidSlno set, the next AddRow overwrites this row
                    ' instead of appending one. The non-empty hidSlno also makes AddRow skip its
                    ' overlap test.
                    hdnMode.Value = "E"
                    hidSlno.Value = e.CommandArgument

                    With rptBooking
                        ' EditItem never rebinds, so the listed rows stay as posted. Only the
                        ' header fields are filled from the matching item.
                        dtSurgery.Clear()
                        For i As Integer = 0 To rptBooking.Items.Count - 1

                            If e.CommandArgument = CType(.Items(i).FindControl("hidItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value Then
                                With rptBooking.Controls(0).Controls(0)

                                    CType(.FindControl("hidHeadSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hidItemSurCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    CType(.FindControl("txtHeadSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemSurgery"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                    CType(.FindControl("txtDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemDuration"), System.Web.UI.HtmlControls.HtmlInputText).Value

                                    Dim schStartTime As DateTime
                                    Dim schEndTime As DateTime

                                    ' Times are parsed and then re-formatted with
                                    ' InvariantCulture, so the header always gets the dd/MM/yyyy
                                    ' hh:mm tt form with an AM or PM marker. A malformed stored
                                    ' time throws into the Catch block.
                                    If Not _genFn.ConvertToDate(CType(rptBooking.Items(i).FindControl("txtItemScheTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim, schStartTime, "dd/MM/yyyy hh:mm tt") Then
                                        Throw New Exception("Invalid Schedule From Time")
                                    End If

                                    If Not _genFn.ConvertToDate(CType(rptBooking.Items(i).FindControl("txtItemSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim, schEndTime, "dd/MM/yyyy hh:mm tt") Then
                                        Throw New Exception("Invalid Schedule End Time")
                                    End If

                                    CType(.FindControl("txtShFrmTime"), System.Web.UI.HtmlControls.HtmlInputText).Value = schStartTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                                    CType(.FindControl("txtSchedEndTime"), System.Web.UI.HtmlControls.HtmlInputText).Value = schEndTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)

                                    CType(.FindControl("txtICDCode"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemICDCode"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                    CType(.FindControl("hidICD"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hidItemICD"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    CType(.FindControl("txtDiagnosis"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                    CType(.FindControl("hidDiagnosis"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hidItemDiagnosis"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    CType(.FindControl("cmbHeadPriority"), System.Web.UI.HtmlControls.HtmlSelect).Value = CType(rptBooking.Items(i).FindControl("cmbItemPriority"), System.Web.UI.HtmlControls.HtmlSelect).Value
                                    ' Copying hidHeadTbslno means that editing a row which already
                                    ' has a TB_SLNO skips the vacancy lookup in AddRow.
                                    CType(.FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hidHeadTbslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    CType(.FindControl("txtRemarks"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemRemarks"), System.Web.UI.HtmlControls.HtmlInputText).Value
                                    CType(.FindControl("txtComplications"), System.Web.UI.HtmlControls.HtmlTextArea).Value = CType(rptBooking.Items(i).FindControl("txtItemComplications"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                                    CType(.FindControl("txtOtherDiagnosis"), System.Web.UI.HtmlControls.HtmlTextArea).Value = CType(rptBooking.Items(i).FindControl("txtItemOtherDiagnosis"), System.Web.UI.HtmlControls.HtmlTextArea).Value

                                    ' The free text is encoded for display in the label. AddRow
                                    ' decodes it when it writes the row back.
                                    CType(.FindControl("divSurgeryText"), System.Web.UI.WebControls.Label).Text = HttpUtility.HtmlEncode(CType(rptBooking.Items(i).FindControl("txtItemSurgeryFreeText"), System.Web.UI.HtmlControls.HtmlTextArea).Value)
                                    CType(.FindControl("hdnHeadUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hdnItemUniqSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    ' The box is checked only when hdnItemPrimary is exactly "Y".
                                    ' Any other value, including empty, leaves it unchecked.
                                    CType(.FindControl("chkHeadPrimary"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = IIf(CType(rptBooking.Items(i).FindControl("hdnItemPrimary"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y", True, False)

                                    CType(.FindControl("HidSrslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("HidSrslno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    If CType(rptBooking.Items(i).FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                                        CType(.FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
                                    Else
                                        CType(.FindControl("ChkEmergency"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = False
                                    End If
                                    If CType(rptBooking.Items(i).FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                                        CType(.FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
                                    Else
                                        CType(.FindControl("ChkReschedule"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = False
                                    End If
                                    If CType(rptBooking.Items(i).FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True Then
                                        CType(.FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
                                    Else
                                        CType(.FindControl("chkPacDone"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = False
                                    End If

                                    CType(.FindControl("hidAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = CType(rptBooking.Items(i).FindControl("hidItemAnsType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                    CType(.FindControl("txtAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptBooking.Items(i).FindControl("txtItemAnsType"), System.Web.UI.HtmlControls.HtmlInputText).Value

                                End With
                            End If

                        Next
                    End With
                Case "AddEquipment"
                    Dim dtEquip As New DataTable
                    Dim drEquip As DataRow
                    Dim rptEquipment As Repeater

                    ' The equipment list belongs to the item that raised the command. It is
                    ' rebuilt from that item's posted rows before the new entry is considered.
                    rptEquipment = e.Item.FindControl("rptEquipmentHead")

                    dtEquip.Columns.Add("EQ_NAME")
                    dtEquip.Columns.Add("EQ_CODE")
                    ' ItemSlno ties each equipment row to a surgery row number, which AddRow's
                    ' equipment step later reads as hdnItemSlno.
                    dtEquip.Columns.Add("ItemSlno")

                    With rptEquipment
                        dtEquip.Clear()
                        For i As Integer = 0 To .Items.Count - 1
                            drEquip = dtEquip.NewRow
                            drEquip("EQ_NAME") = CType(.Items(i).FindControl("lblEqName"), System.Web.UI.WebControls.Label).Text
                            drEquip("EQ_CODE") = CType(.Items(i).FindControl("hdnEquipmentCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            drEquip("ItemSlno") = CType(.Items(i).FindControl("hdnItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                            dtEquip.Rows.Add(drEquip)
                        Next
                    End With

                    Dim eqCodeFromEditMode As String = CType(e.Item.FindControl("hdnEQCODE"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ' A new entry is added only when its code is non-empty, the typed name is
                    ' non-blank, and the code is not already listed. A duplicate code is silently
                    ' ignored. And does not short-circuit, so the Select runs even for an empty
                    ' code.
                    If dtEquip.Select("EQ_CODE='" & eqCodeFromEditMode & "'").Count = 0 And eqCodeFromEditMode <> "" And _
                             Not CType(e.Item.FindControl("txtEquipment"), System.Web.UI.HtmlControls.HtmlInputText).Value.Trim = "" Then
                        drEquip = dtEquip.NewRow
                        drEquip("EQ_NAME") = CType(e.Item.FindControl("txtEquipment"), System.Web.UI.HtmlControls.HtmlInputText).Value
                        drEquip("EQ_CODE") = eqCodeFromEditMode
                        ' hidSlno links the equipment to the row under edit. It is empty when a
                        ' new surgery is being entered.
                        drEquip("ItemSlno") = hidSlno.Value
                        dtEquip.Rows.Add(drEquip)
                    End If

                    ' The rebind shows the posted rows plus at most one new row.
                    dtEquip.AcceptChanges()
                    rptEquipment.DataSource = dtEquip
                    rptEquipment.DataBind()

                    ' The text box is cleared whether or not a row was added, so a rejected
                    ' duplicate also disappears from the input.
                    CType(e.Item.FindControl("txtEquipment"), System.Web.UI.HtmlControls.HtmlInputText).Value = ""

            End Select

        Catch ex As Exception
            ' The log records the method name, the exception message and the raw request URL,
            ' together with the exception itself.
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Every failure, including an unparsable time, reaches the user only as this generic
            ' message.
            _genFn.RunScript(Me, "ShowError('Error','Error  ');", True)
        End Try

    End Sub

End Class
