' Runs a theatre booking page where requested surgeries picked in one repeater become booking rows
' shown in two repeaters, rptBooking and rptBookingDetHead. btnOk builds a DataTable from the
' checked requests, chains their scheduled times back to back, binds both repeaters and then opens
' the first row for editing on the client. Item commands from rptBookingDetHead work on the posted
' rptBooking items. A delete rebuilds the list from them, and an edit copies one item's fields
' into the form held in rptBooking's header, with hdnMode and hidSlno recording which state the
' page is in. btnSearch normalises a typed patient number and loads that patient. The other two
' handlers check the session first, and any exception inside their Try is logged and shown as a
' generic client error.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''hdnAntoCoag control.
    '''</summary>
    Protected WithEvents hdnAntoCoag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnPendingRequest control.
    '''</summary>
    Protected WithEvents btnPendingRequest As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divPrevSurgery control.
    '''</summary>
    Protected WithEvents divPrevSurgery As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnMode control.
    '''</summary>
    Protected WithEvents hdnMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSlno control.
    '''</summary>
    Protected WithEvents hidSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' Builds one booking row per checked rptSurgeryList item, in list order, and binds the result
    ''' to both booking repeaters. Each row's Priority is its 1-based position among the checked
    ''' items. Its start time is the first row's hidSugDate or the end time of the row before it,
    ''' and its end time adds the hidSrnhrs hours to that start.
    ''' </summary>
    Protected Sub btnOk_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.ServerClick
        Dim dr As DataRow
        ' The column names of dtTempDt are the fields the repeater templates bind to, so the
        ' ItemCommand handler declares the same set, plus Index.
        Dim dtTempDt As DataTable
        Dim i As Integer
        Dim rptItem As RepeaterItem
        Dim dtStartTime, dtEndTime As Date

        Dim chk As HtmlInputCheckBox
        Try

            dtTempDt = New DataTable
            ' The session check is inside the Try, so a failure there is logged and reported like
            ' any other error.
            Me._genFn.CheckSession()
            dtTempDt.Columns.Add("SurgCode")
            dtTempDt.Columns.Add("SugeryName")
            dtTempDt.Columns.Add("Duration")
            dtTempDt.Columns.Add("ScheStrTime")
            dtTempDt.Columns.Add("ScheEndTime")
            dtTempDt.Columns.Add("ICDCode")
            dtTempDt.Columns.Add("ICDCodeHi")
            dtTempDt.Columns.Add("DiagCode")
            dtTempDt.Columns.Add("Diagnosis")
            dtTempDt.Columns.Add("Priority")
            dtTempDt.Columns.Add("Remarks")
            dtTempDt.Columns.Add("TB_SLNO")
            dtTempDt.Columns.Add("An_Code")
            dtTempDt.Columns.Add("Anc_Desc")
            dtTempDt.Columns.Add("SR_SLNO")
            dtTempDt.Columns.Add("Emergency")
            dtTempDt.Columns.Add("TBC_RESCHEDULE")
            dtTempDt.Columns.Add("Saved")
            dtTempDt.Columns.Add("Removed")
            dtTempDt.Columns.Add("PacDone")
            dtTempDt.Columns.Add("THEATRENAME")
            dtTempDt.Columns.Add("TABLENAME")
            dtTempDt.Columns.Add("THCODE")
            dtTempDt.Columns.Add("TBCODE")
            dtTempDt.Columns.Add("TBC_STATUS")
            dtTempDt.Columns.Add("EQUIPMENT")
            dtTempDt.Columns.Add("MAJOR_COMPLICTN")
            dtTempDt.Columns.Add("OtherDiagnosis")
            dtTempDt.Columns.Add("SurgeryFreeText")
            dtTempDt.Columns.Add("tbSlnoUniq")
            dtTempDt.Columns.Add("PrimarySurgery")
            ' i is one more than the number of rows added so far. It becomes the row's Priority
            ' and decides whether the start comes from hidSugDate or from the previous row.
            i = 1
            For Each rptItem In rptSurgeryList.Items
                chk = rptItem.FindControl("chkAddSurgery")
                If chk.Checked = True Then
                    dr = dtTempDt.NewRow
                    dr("SurgCode") = CType(rptItem.FindControl("hidSrCode"), HtmlInputHidden).Value
                    dr("SugeryName") = CType(rptItem.FindControl("hidSirDescription"), HtmlInputHidden).Value
                    dr("Duration") = CType(rptItem.FindControl("hidSrnhrs"), HtmlInputHidden).Value
                    ' hidSugDate must parse with the pattern dd/MM/yyyy hh:mm tt for every checked
                    ' item, even though only the first row uses it. A bad value throws, the Catch
                    ' shows the generic error, and nothing is bound.
                    If Me._genFn.ConvertToDate(CType(rptItem.FindControl("hidSugDate"), HtmlInputHidden).Value.Trim, dtStartTime, "dd/MM/yyyy hh:mm tt") = False Then
                        Throw New Exception("Error on Schedule Start Time")
                    End If
                    ' Worked example: the first item starts at 09:00 AM with hidSrnhrs "2", so it
                    ' ends at 11:00 AM. A second item with "1.5" then runs from 11:00 AM to 12:30
                    ' PM.
                    If i = 1 Then
                        dr("ScheStrTime") = dtStartTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                        ' Val reads the leading number of hidSrnhrs, so fractional hours work. A
                        ' blank or non-numeric value gives 0, and the end time then equals the
                        ' start.
                        dr("ScheEndTime") = dtStartTime.AddHours(Val(CType(rptItem.FindControl("hidSrnhrs"), HtmlInputHidden).Value)).ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        ' The row with Priority i will sit at index i - 1, so the previous row is
                        ' at index i - 2. For example, building row 3 reads the end time of index
                        ' 1. That string was written with the same pattern, so it parses back to
                        ' the same time.
                        Me._genFn.ConvertToDate(CStr(dtTempDt.Rows(i - 2).Item("ScheEndTime")), dtEndTime, "dd/MM/yyyy hh:mm tt")
                        dr("ScheStrTime") = dtEndTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                        dr("ScheEndTime") = dtEndTime.AddHours(Val(CType(rptItem.FindControl("hidSrnhrs"), HtmlInputHidden).Value)).ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                    End If

                    ' New rows start with blank diagnosis fields and blank TB_SLNO and tbSlnoUniq.
                    ' Saved is 0 and Removed is 0, so a later DeleteItem drops these rows outright
                    ' instead of flagging them.
                    dr("ICDCode") = ""
                    dr("ICDCodeHi") = ""
                    dr("Diagnosis") = ""
                    dr("DiagCode") = ""
                    dr("Priority") = i
                    dr("Saved") = 0
                    dr("Removed") = 0
                    dr("TB_SLNO") = ""
                    dr("An_Code") = CType(rptItem.FindControl("hidAncode"), HtmlInputHidden).Value
                    dr("Anc_Desc") = CType(rptItem.FindControl("hidAncdesc"), HtmlInputHidden).Value
                    dr("Remarks") = CType(rptItem.FindControl("hidremarks"), HtmlInputHidden).Value
                    dr("SR_SLNO") = CType(rptItem.FindControl("hidSrSlno"), HtmlInputHidden).Value
                    ' Emergency and PacDone start as "N". The ItemCommand handler later rebuilds
                    ' them as "Y" or "N" from the item checkboxes.
                    dr("Emergency") = "N"
                    dr("TBC_RESCHEDULE") = CType(rptItem.FindControl("hidReschedule"), HtmlInputHidden).Value
                    dr("PacDone") = "N"
                    dr("SurgeryFreeText") = CType(rptItem.FindControl("hidurgeryFreeText"), HtmlInputHidden).Value
                    dr("tbSlnoUniq") = ""
                    dr("PrimarySurgery") = CType(rptItem.FindControl("hidPrimarySurgery"), HtmlInputHidden).Value
                    dtTempDt.Rows.Add(dr)
                    dtTempDt.AcceptChanges()
                    i = i + 1
                End If
            Next
            ' When no request is checked, a warning is shown and the handler returns before
            ' binding, so both repeaters keep what they showed before.
            If dtTempDt.Rows.Count <= 0 Then
                Me._genFn.RunScript(Me, "SetDialog();ShowError('Warning','Must select any request');", True)
                Exit Sub
            End If
            ' Select with an empty filter returns all rows sorted by PrimarySurgery as descending
            ' text, so "Y" comes ahead of "N" and the primary surgery is listed first. Priority
            ' and times still follow the selection order. Both repeaters get the same sorted
            ' array, so their item positions match.
            Me.rptBooking.DataSource = dtTempDt.Select("", "PrimarySurgery desc")
            Me.rptBooking.DataBind()
            Me.rptBookingDetHead.DataSource = dtTempDt.Select("", "PrimarySurgery desc")
            Me.rptBookingDetHead.DataBind()
            If dtTempDt.Rows.Count > 0 Then

                ' Opens the first bound row in the header form by clicking its edit image on the
                ' client. The selector finds the first rptBookingDetHead item's edit image by the
                ' start and end of its client id ("rptBookingDetHead_" ... "_imgEdit_0").
                Me._genFn.RunScript(Me, "$('[id^=rptBookingDetHead_][id$=_imgEdit_0]').trigger('click');$('#txtTheatre').focus();", True)
            End If
            ' Only the PendSurReq origin reveals the previous-surgery section and the
            ' pending-request button. Other Frmpage values leave their visibility as it was.
            If Request("Frmpage") = "PendSurReq" Then
                divPrevSurgery.Visible = True
                btnPendingRequest.Visible = True
            End If
            ' hdnAntoCoag comes from the posted form, and "Y" raises the client anticoagulant
            ' alert after the rows are shown.
            If hdnAntoCoag.Value = "Y" Then
                Me._genFn.RunScript(Me, "AnticoagulantAlert();", True)
            End If
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request
            ' URL. The user only sees a generic error.
            Me._genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Me._genFn.RunScript(Me, "ShowError('Error','Error  ');", True)
        End Try


    End Sub
    ''' <summary>
    ''' A blank or all-space patient id does nothing. Otherwise the id is converted by
    ''' PatientBLL.PatientNumberConvert and written back to the box, so the box shows the converted
    ''' form, and LoadPatient receives that same converted value. This handler has no session check
    ''' and no Try.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.ServerClick

        If txtPatid.Value.Trim.Length > 0 Then
            Dim objPatient As New PatientBLL
            txtPatid.Value = objPatient.PatientNumberConvert(txtPatid.Value.Trim)
            LoadPatient(txtPatid.Value)
        End If
    End Sub
    ''' <summary>
    ''' Handles the DeleteItem and EditItem commands raised from rptBookingDetHead. The
    ''' CommandArgument is matched against each rptBooking item's hidItemSlno, so the two repeaters
    ''' must carry the same item slnos. Any other command name only runs the session check.
    ''' </summary>
    Protected Sub rptBookingDetHead_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptBookingDetHead.ItemCommand

        Dim dr As DataRow
        ' These are the columns btnOk declares, plus Index, which nothing here fills.
        Dim dtTempDt As New DataTable
        Dim i As Integer
        Dim sItemSlno, sSaved As String
        Dim j As Integer
        Dim k As Integer
        Dim dtItemEquip As DataTable
        Dim rptItemEquip As Repeater
        Dim rptEquip As Repeater
        Dim rwEq As DataRow
        Dim dtStartTime, dtEndTime As Date

        Try
            Me._genFn.CheckSession()
            dtTempDt.Columns.Add("SurgCode")
            dtTempDt.Columns.Add("SugeryName")
            dtTempDt.Columns.Add("Duration")
            dtTempDt.Columns.Add("ScheStrTime")
            dtTempDt.Columns.Add("ScheEndTime")
            dtTempDt.Columns.Add("ICDCode")
            dtTempDt.Columns.Add("ICDCodeHi")
            dtTempDt.Columns.Add("DiagCode")
            dtTempDt.Columns.Add("Diagnosis")
            dtTempDt.Columns.Add("Priority")
            dtTempDt.Columns.Add("TB_SLNO")
            dtTempDt.Columns.Add("SR_SLNO")
            dtTempDt.Columns.Add("An_Code")
            dtTempDt.Columns.Add("Anc_Desc")
            dtTempDt.Columns.Add("Saved")
            dtTempDt.Columns.Add("Removed")
            dtTempDt.Columns.Add("Index")
            dtTempDt.Columns.Add("Remarks")
            dtTempDt.Columns.Add("Emergency")
            dtTempDt.Columns.Add("TBC_RESCHEDULE")
            dtTempDt.Columns.Add("PacDone")
            dtTempDt.Columns.Add("THEATRENAME")
            dtTempDt.Columns.Add("TABLENAME")
            dtTempDt.Columns.Add("THCODE")
            dtTempDt.Columns.Add("TBCODE")
            dtTempDt.Columns.Add("TBC_STATUS")
            dtTempDt.Columns.Add("EQUIPMENT")
            dtTempDt.Columns.Add("MAJOR_COMPLICTN")
            dtTempDt.Columns.Add("OtherDiagnosis")
            dtTempDt.Columns.Add("SurgeryFreeText")
            dtTempDt.Columns.Add("tbSlnoUniq")
            dtTempDt.Columns.Add("PrimarySurgery")


            Select Case e.CommandName
                Case "DeleteItem"
                    ' hdnMode is "" after a delete and "E" after an edit, when hidSlno also holds
                    ' the edited item's slno. A delete clears both, so the next add is a new row.
                    hdnMode.Value = ""
                    hidSlno.Value = ""

                    ' When Frmpage is neither PendSurReq nor Direct, the client hides DivHead and
                    ' DivRightCloseButton11. Both named origins leave them shown. The EditItem
                    ' case repeats this rule.
                    If Request("Frmpage") = "PendSurReq" Then
                    Else
                        If Request("Frmpage") = "Direct" Then

                        Else
                            Me._genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)
                        End If
                    End If
                    ' The list is rebuilt from the values currently posted in rptBooking's items,
                    ' so edits typed into item fields survive a delete. An unsaved item whose
                    ' hidItemSlno equals the command argument is dropped, while a saved one stays
                    ' flagged Removed=1 so that Save cancels it.
                    With Me.rptBooking
                        dtTempDt.Clear()
                        For i = 0 To Me.rptBooking.Items.Count - 1
                            sSaved = CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                            sItemSlno = CType(.Items(i).FindControl("hidItemSlno"), HtmlInputHidden).Value
                            If e.CommandArgument <> sItemSlno Or sSaved = 1 Then
                                dr = dtTempDt.NewRow
                                dr("SurgCode") = CType(.Items(i).FindControl("hidItemSurCode"), HtmlInputHidden).Value
                                dr("SugeryName") = CType(.Items(i).FindControl("txtItemSurgery"), HtmlInputText).Value
                                dr("Duration") = CType(.Items(i).FindControl("txtItemDuration"), HtmlInputText).Value
                                dr("ScheStrTime") = CType(.Items(i).FindControl("txtItemScheTime"), HtmlInputText).Value
                                dr("ScheEndTime") = CType(.Items(i).FindControl("txtItemSchedEndTime"), HtmlInputText).Value
                                dr("ICDCode") = CType(.Items(i).FindControl("txtItemICDCode"), HtmlInputText).Value
                                dr("ICDCodeHi") = CType(.Items(i).FindControl("hidItemICD"), HtmlInputHidden).Value
                                dr("Diagnosis") = CType(.Items(i).FindControl("txtItemDiagnosis"), HtmlInputText).Value
                                dr("DiagCode") = CType(.Items(i).FindControl("hidItemDiagnosis"), HtmlInputHidden).Value
                                ' Priority, the Y/N checkbox flags and the text fields are all
                                ' read from the posted item controls. Values the user changed on
                                ' the client are kept in the rebuilt row.
                                dr("Priority") = CType(.Items(i).FindControl("cmbItemPriority"), HtmlSelect).Value
                                dr("Remarks") = CType(.Items(i).FindControl("txtItemRemarks"), HtmlInputText).Value
                                dr("SR_SLNO") = CType(.Items(i).FindControl("HidSrslno"), HtmlInputHidden).Value
                                dr("Emergency") = If(CType(.Items(i).FindControl("ChkEmergency"), HtmlInputCheckBox).Checked, "Y", "N")

                                dr("TBC_RESCHEDULE") = If(CType(.Items(i).FindControl("ChkReschedule"), HtmlInputCheckBox).Checked, "Y", "N")

                                dr("MAJOR_COMPLICTN") = CType(.Items(i).FindControl("txtItemComplications"), HtmlTextArea).Value
                                dr("OtherDiagnosis") = CType(.Items(i).FindControl("txtItemOtherDiagnosis"), HtmlTextArea).Value
                                dr("SurgeryFreeText") = CType(.Items(i).FindControl("txtItemSurgeryFreeText"), HtmlTextArea).Value
                                dr("tbSlnoUniq") = CType(.Items(i).FindControl("hdnItemUniqSlno"), HtmlInputHidden).Value
                                dr("PrimarySurgery") = CType(.Items(i).FindControl("hdnItemPrimary"), HtmlInputHidden).Value
                                dr("An_Code") = CType(.Items(i).FindControl("hidItemAnsType"), HtmlInputHidden).Value
                                dr("Anc_Desc") = CType(.Items(i).FindControl("txtItemAnsType"), HtmlInputText).Value
                                dr("TB_SLNO") = CType(.Items(i).FindControl("hidHeadTbslno"), HtmlInputHidden).Value
                                dr("Saved") = CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value

                                ' Only the commanded row gets Removed=1. Every other row keeps its
                                ' posted hidRemoved, so saved rows deleted earlier stay flagged
                                ' through later deletes.
                                If e.CommandArgument = CType(.Items(i).FindControl("hidItemSlno"), HtmlInputHidden).Value Then
                                    dr("Removed") = 1
                                Else
                                    dr("Removed") = CType(.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                                End If
                                dr("Saved") = CType(.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                                dr("PacDone") = If(CType(.Items(i).FindControl("chkPacDone"), HtmlInputCheckBox).Checked, "Y", "N")
                                dr("THEATRENAME") = CType(.Items(i).FindControl("hdnTheater"), HtmlInputHidden).Value
                                dr("THCODE") = CType(.Items(i).FindControl("hdnTheaterCode"), HtmlInputHidden).Value
                                dr("TABLENAME") = CType(.Items(i).FindControl("hdnTable"), HtmlInputHidden).Value
                                dr("TBCODE") = CType(.Items(i).FindControl("hdnTableCode"), HtmlInputHidden).Value
                                dr("TBC_STATUS") = CType(.Items(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                                dtTempDt.Rows.Add(dr)
                            End If
                        Next
                        dtTempDt.AcceptChanges()


                        ' Both repeaters are bound to the same table in posted order. Unlike
                        ' btnOk, the rows are not re-sorted by PrimarySurgery.
                        Me.rptBooking.DataSource = dtTempDt
                        Me.rptBooking.DataBind()


                        Me.rptBookingDetHead.DataSource = dtTempDt
                        Me.rptBookingDetHead.DataBind()

                    End With

                Case "EditItem"
                    ' rptBooking.Controls(0) is its header item, and FindControl on that item's
                    ' first child resolves names within the header item. So every lookup of this
                    ' form in this case reaches the header edit form, which must exist, or the
                    ' Catch reports an error. imgAdd is shown while an item is being edited.
                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("imgAdd"), Button).Visible = True
                    If Request("Frmpage") = "PendSurReq" Then
                    Else
                        If Request("Frmpage") = "Direct" Then

                        Else
                            Me._genFn.RunScript(Me, "$('#DivHead').hide();$('#DivRightCloseButton11').hide();", True)
                        End If
                    End If
                    ' Edit mode and the target slno are recorded before the search. They stay set
                    ' even if no item matches, and then no header field is filled.
                    hdnMode.Value = "E"
                    hidSlno.Value = e.CommandArgument
                    With Me.rptBooking
                        dtTempDt.Clear()
                        ' Every item is scanned, and only the one whose hidItemSlno equals the
                        ' argument is copied. If two items shared a slno, the later one's values
                        ' would end up in the header.
                        For j = 0 To Me.rptBooking.Items.Count - 1
                            sItemSlno = CType(.Items(j).FindControl("hidItemSlno"), HtmlInputHidden).Value

                            If e.CommandArgument = sItemSlno Then
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hidHeadSurCode"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hidItemSurCode"), HtmlInputHidden).Value

                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtHeadSurgery"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemSurgery"), HtmlInputText).Value
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("divSurgeryText"), Label).Text = Server.HtmlEncode(CType(.Items(j).FindControl("txtItemSurgeryFreeText"), HtmlTextArea).Value)
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("hdnHeadUniqSlno"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hdnItemUniqSlno"), HtmlInputHidden).Value
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("chkHeadPrimary"), HtmlInputCheckBox).Checked = IIf(CType(.Items(j).FindControl("hdnItemPrimary"), HtmlInputHidden).Value = "Y", True, False)

                                ' Duration is copied as raw text. The two times are parsed and
                                ' then re-written in the invariant pattern, so they reach the
                                ' header in a single format.
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtDuration"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemDuration"), HtmlInputText).Value
                                ' A start or end time that does not parse stops the copy. Header
                                ' fields set before this point keep their new values, and the
                                ' Catch below shows the generic error.
                                If Me._genFn.ConvertToDate(CType(.Items(j).FindControl("txtItemScheTime"), HtmlInputText).Value.Trim, dtStartTime, "dd/MM/yyyy hh:mm tt") = False Then
                                    Throw New Exception("Invalid Schedule From Time")
                                End If
                                If Me._genFn.ConvertToDate(CType(.Items(j).FindControl("txtItemSchedEndTime"), HtmlInputText).Value.Trim, dtEndTime, "dd/MM/yyyy hh:mm tt") = False Then
                                    Throw New Exception("Invalid Schedule End Time")
                                End If
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtShFrmTime"), HtmlInputText).Value = dtStartTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtSchedEndTime"), HtmlInputText).Value = dtEndTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtICDCode"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemICDCode"), HtmlInputText).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hidICD"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hidItemICD"), HtmlInputHidden).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtDiagnosis"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemDiagnosis"), HtmlInputText).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hidDiagnosis"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hidItemDiagnosis"), HtmlInputHidden).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("cmbHeadPriority"), HtmlSelect).Value = CType(.Items(j).FindControl("cmbItemPriority"), HtmlSelect).Value
                                ' The item and the header both use the id hidHeadTbslno, so the
                                ' item's stored TB_SLNO is carried into the header's field of the
                                ' same name.
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hidHeadTbslno"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hidHeadTbslno"), HtmlInputHidden).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtRemarks"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemRemarks"), HtmlInputText).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtComplications"), HtmlTextArea).Value = CType(.Items(j).FindControl("txtItemComplications"), HtmlTextArea).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtOtherDiagnosis"), HtmlTextArea).Value = CType(.Items(j).FindControl("txtItemOtherDiagnosis"), HtmlTextArea).Value
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("divSurgeryText"), Label).Text = Server.HtmlEncode(CType(.Items(j).FindControl("txtItemSurgeryFreeText"), HtmlTextArea).Value)
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("hdnHeadUniqSlno"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hdnItemUniqSlno"), HtmlInputHidden).Value
                                CType(Me.rptBooking.Controls(0).Controls(0).FindControl("chkHeadPrimary"), HtmlInputCheckBox).Checked = IIf(CType(.Items(j).FindControl("hdnItemPrimary"), HtmlInputHidden).Value = "Y", True, False)
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("HidSrslno"), HtmlInputHidden).Value = CType(.Items(j).FindControl("HidSrslno"), HtmlInputHidden).Value

                                ' The Emergency, Reschedule and PAC checkboxes in the header are
                                ' set to match the item's, so one left ticked from an earlier edit
                                ' is cleared.
                                If CType(.Items(j).FindControl("ChkEmergency"), HtmlInputCheckBox).Checked Then
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = True
                                Else
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = False
                                End If


                                If CType(.Items(j).FindControl("ChkReschedule"), HtmlInputCheckBox).Checked Then
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("ChkReschedule"), HtmlInputCheckBox).Checked = True
                                Else
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("ChkReschedule"), HtmlInputCheckBox).Checked = False
                                End If

                                If CType(.Items(j).FindControl("chkPacDone"), HtmlInputCheckBox).Checked Then
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("chkPacDone"), HtmlInputCheckBox).Checked = True
                                Else
                                    DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("chkPacDone"), HtmlInputCheckBox).Checked = False
                                End If


                                ' For Anestheactic Code
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hidAnsType"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hidItemAnsType"), HtmlInputHidden).Value
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("txtAnsType"), HtmlInputText).Value = CType(.Items(j).FindControl("txtItemAnsType"), HtmlInputText).Value

                                ' For Theatre::TABLE code and name
                                If CType(.Items(j).FindControl("hdnTheater"), HtmlInputHidden).Value <> "" Then
                                    ' Theatre and table are written to page-level fields, not to
                                    ' the header form, and only when the item has a theatre name.
                                    ' Otherwise those fields keep their earlier values.
                                    txtTheatre.Value = CType(.Items(j).FindControl("hdnTheater"), HtmlInputHidden).Value
                                    hidTheatreCode.Value = CType(.Items(j).FindControl("hdnTheaterCode"), HtmlInputHidden).Value
                                    txtThTable.Value = CType(.Items(j).FindControl("hdnTable"), HtmlInputHidden).Value
                                    hidThTable.Value = CType(.Items(j).FindControl("hdnTableCode"), HtmlInputHidden).Value
                                End If
                                ' The item's hdnStatus, which the delete path stores as
                                ' TBC_STATUS, goes into the header's hdnSurgeryStatus.
                                DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("hdnSurgeryStatus"), HtmlInputHidden).Value = CType(.Items(j).FindControl("hdnStatus"), HtmlInputHidden).Value


                                ' The item's equipment list is rebuilt as a table of name, code
                                ' and owning item slno, and bound to the header's equipment
                                ' repeater.
                                rptEquip = DirectCast(Me.rptBooking.Controls(0).Controls(0).FindControl("rptEquipmentHead"), Repeater)

                                rptItemEquip = DirectCast(Me.rptBooking.Items(j).FindControl("rptEquipment"), Repeater)
                                dtItemEquip = New DataTable
                                dtItemEquip.Columns.Add("EQ_NAME")
                                dtItemEquip.Columns.Add("EQ_CODE")
                                dtItemEquip.Columns.Add("ItemSlno")

                                ' Each equipment row is tagged with the edited item's slno. That
                                ' lets the header list be matched back to its booking item.
                                For k = 0 To rptItemEquip.Items.Count - 1
                                    rwEq = dtItemEquip.NewRow
                                    rwEq("EQ_NAME") = CType(rptItemEquip.Items(k).FindControl("hdnEquipmentName"), HtmlInputHidden).Value
                                    rwEq("EQ_CODE") = CType(rptItemEquip.Items(k).FindControl("hdnEquipmentCode"), HtmlInputHidden).Value
                                    rwEq("ItemSlno") = CType(Me.rptBooking.Items(j).FindControl("hidItemSlno"), HtmlInputHidden).Value
                                    dtItemEquip.Rows.Add(rwEq)
                                Next
                                ' An item without equipment binds an empty table, which clears any
                                ' list left in the header by an earlier edit.
                                rptEquip.DataSource = dtItemEquip
                                rptEquip.DataBind()

                            End If

                        Next

                    End With


            End Select
        Catch ex As Exception
            ' As in btnOk, failures here are logged and a generic error is shown.
            Me._genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Me._genFn.RunScript(Me, "ShowError('Error','Error  ');", True)
        End Try
    End Sub
End Class
