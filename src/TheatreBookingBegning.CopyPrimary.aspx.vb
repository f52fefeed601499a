' Copies the booking row marked as primary in rptBooking into the header fields of that repeater,
' then moves focus to the header surgery box. For each row whose hidden primary flag is "Y", it
' copies the row's scheduling, diagnosis, priority, remarks, checkbox and AnsType values into the
' matching header controls. It also sets the page-level theatre and table fields. It then rebinds
' the header equipment repeater from a table built out of the row's own equipment repeater. The
' copy button's server click is the only caller shown, and any failure is logged and reported
' through a client-side error script.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Web.UI.HtmlControls

Partial Public Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page

    Public Sub CopyPrimarySurgeryDetails()
        Try
            Dim c As Integer
            Dim c1 As Integer
            ' Every item is checked, so if several rows carry "Y", each later one overwrites the
            ' header again and the last flagged row wins; with no flagged row nothing is copied.
            For c = 0 To rptBooking.Items.Count - 1
                If CType(rptBooking.Items(c).FindControl("hdnItemPrimary"), HtmlInputHidden).Value = "Y" Then
                    Dim rptitem As Control
                    ' The header is found by position, as the first child of the repeater's first
                    ' child, so every FindControl call below depends on the repeater's control
                    ' tree keeping that shape.
                    rptitem = rptBooking.Controls(0).Controls(0)
                    CType(rptitem.FindControl("txtDuration"), HtmlInputText).Value = CType(rptBooking.Items(c).FindControl("txtItemDuration"), HtmlInputText).Value
                    Dim endTime As Date
                    Dim startTime As Date
                    ' Both times must match "dd/MM/yyyy hh:mm tt", for example "05/03/2024 02:30
                    ' PM". A failure throws and lands in the Catch below, which shows the
                    ' generic error.
                    If _genFn.ConvertToDate(CType(rptBooking.Items(c).FindControl("txtItemScheTime"), HtmlInputText).Value.Trim, startTime, "dd/MM/yyyy hh:mm tt") = False Then
                        ' The message text is not shown to the user but does reach the log through
                        ' ex.Message in the Catch.
                        Throw New System.Exception("Invalid Schedule From Time")
                    End If
                    If _genFn.ConvertToDate(CType(rptBooking.Items(c).FindControl("txtItemSchedEndTime"), HtmlInputText).Value.Trim, endTime, "dd/MM/yyyy hh:mm tt") = False Then
                        Throw New System.Exception("Invalid Schedule End Time")
                    End If
                    ' Writing back with InvariantCulture keeps the AM/PM marker and digits
                    ' independent of the server culture, so a parsed "05/03/2024 02:30 PM" is
                    ' written out as the same text.
                    CType(rptitem.FindControl("txtShFrmTime"), HtmlInputText).Value = startTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                    CType(rptitem.FindControl("txtSchedEndTime"), HtmlInputText).Value = endTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                    CType(rptitem.FindControl("txtICDCode"), HtmlInputText).Value = CType(rptBooking.Items(c).FindControl("txtItemICDCode"), HtmlInputText).Value
                    CType(rptitem.FindControl("hidICD"), HtmlInputHidden).Value = CType(rptBooking.Items(c).FindControl("hidItemICD"), HtmlInputHidden).Value
                    CType(rptitem.FindControl("txtDiagnosis"), HtmlInputText).Value = CType(rptBooking.Items(c).FindControl("txtItemDiagnosis"), HtmlInputText).Value
                    CType(rptitem.FindControl("hidDiagnosis"), HtmlInputHidden).Value = CType(rptBooking.Items(c).FindControl("hidItemDiagnosis"), HtmlInputHidden).Value
                    CType(rptitem.FindControl("cmbHeadPriority"), HtmlSelect).Value = CType(rptBooking.Items(c).FindControl("cmbItemPriority"), HtmlSelect).Value
                    CType(rptitem.FindControl("txtRemarks"), HtmlInputText).Value = CType(rptBooking.Items(c).FindControl("txtItemRemarks"), HtmlInputText).Value
                    CType(rptitem.FindControl("txtComplications"), HtmlTextArea).Value = CType(rptBooking.Items(c).FindControl("txtItemComplications"), HtmlTextArea).Value
                    CType(rptitem.FindControl("txtOtherDiagnosis"), HtmlTextArea).Value = CType(rptBooking.Items(c).FindControl("txtItemOtherDiagnosis"), HtmlTextArea).Value
                    CType(rptitem.FindControl("divSurgeryText"), Label).Text = CType(rptBooking.Items(c).FindControl("txtItemSurgeryFreeText"), HtmlTextArea).Value

                    ' Both branches assign, so a header box left checked from an earlier copy is
                    ' cleared when the source row is unchecked.
                    If CType(rptBooking.Items(c).FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = True Then
                        CType(rptitem.FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = True
                    Else
                        CType(rptitem.FindControl("ChkEmergency"), HtmlInputCheckBox).Checked = False
                    End If
                    If CType(rptBooking.Items(c).FindControl("chkPacDone"), HtmlInputCheckBox).Checked = True Then
                        CType(rptitem.FindControl("chkPacDone"), HtmlInputCheckBox).Checked = True
                    Else
                        CType(rptitem.FindControl("chkPacDone"), HtmlInputCheckBox).Checked = False
                    End If
                    CType(rptitem.FindControl("hidAnsType"), HtmlInputHidden).Value = CType(rptBooking.Items(c).FindControl("hidItemAnsType"), HtmlInputHidden).Value
                    CType(rptitem.FindControl("txtAnsType"), HtmlInputText).Value = CType(rptBooking.Items(c).FindControl("txtItemAnsType"), HtmlInputText).Value
                    ' Theatre and table values go to page-level controls rather than into the
                    ' header item, so they are overwritten on each matching row just like the
                    ' header fields.
                    txtTheatre.Value = CType(rptBooking.Items(c).FindControl("hdnTheater"), HtmlInputHidden).Value
                    hidTheatreCode.Value = CType(rptBooking.Items(c).FindControl("hdnTheaterCode"), HtmlInputHidden).Value
                    txtThTable.Value = CType(rptBooking.Items(c).FindControl("hdnTable"), HtmlInputHidden).Value
                    hidThTable.Value = CType(rptBooking.Items(c).FindControl("hdnTableCode"), HtmlInputHidden).Value
                    Dim rptEquipHead As System.Web.UI.WebControls.Repeater
                    rptEquipHead = CType(rptitem.FindControl("rptEquipmentHead"), System.Web.UI.WebControls.Repeater)
                    Dim rptEquip As System.Web.UI.WebControls.Repeater
                    rptEquip = CType(rptBooking.Items(c).FindControl("rptEquipment"), System.Web.UI.WebControls.Repeater)
                    ' One row is added per equipment entry of the selected item, and every row
                    ' carries the same hidItemSlno value from the parent booking row. For example,
                    ' two equipment entries under item slno "3" give two rows tagged "3".
                    Dim dtEquip As New DataTable
                    dtEquip.Columns.Add("EQ_NAME")
                    dtEquip.Columns.Add("EQ_CODE")
                    dtEquip.Columns.Add("ItemSlno")
                    Dim dr As DataRow
                    For c1 = 0 To rptEquip.Items.Count - 1
                        dr = dtEquip.NewRow
                        dr("EQ_NAME") = CType(rptEquip.Items(c1).FindControl("hdnEquipmentName"), HtmlInputHidden).Value
                        dr("EQ_CODE") = CType(rptEquip.Items(c1).FindControl("hdnEquipmentCode"), HtmlInputHidden).Value
                        dr("ItemSlno") = CType(rptBooking.Items(c).FindControl("hidItemSlno"), HtmlInputHidden).Value
                        dtEquip.Rows.Add(dr)
                    Next
                    ' Binding replaces the header's equipment list outright, so an item with no
                    ' equipment leaves the header repeater empty rather than keeping earlier
                    ' entries.
                    rptEquipHead.DataSource = dtEquip
                    rptEquipHead.DataBind()
                    ' Only the local reference is cleared; the header controls keep the values
                    ' just written.
                    rptitem = Nothing
                End If
            Next
            ' Focus is set after the loop, so it runs even when no row matched. If the header has
            ' no txtHeadSurgery input, the call fails and falls into the Catch.
            CType(rptBooking.Controls(0).Controls(0).FindControl("txtHeadSurgery"), HtmlInputText).Focus()
        Catch ex As Exception
            ' Every exception, including a missing or differently typed control, is logged here
            ' and shown as the generic error.
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The trailing True is passed through to RunScript with the ShowError call, which is
            ' how the generic error reaches the browser after logging.
            _genFn.RunScript(Me, "ShowError('Error','Error  ');", True)
        End Try
    End Sub


    ''' <summary>
    ''' The button handler only delegates, so all validation, copying and error reporting happen
    ''' inside CopyPrimarySurgeryDetails.
    ''' </summary>
    Protected Sub btnCopyNew_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyNew.ServerClick
        CopyPrimarySurgeryDetails()
    End Sub


End Class
