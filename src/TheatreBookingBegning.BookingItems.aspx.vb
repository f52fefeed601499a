' Handles data binding and commands for the rptBooking repeater on a theatre booking page.
' ItemCreated attaches the command handler for each row's nested equipment header repeater.
' ItemDataBound reads hidden fields in each booking row for the surgery code, request serial and
' booking serial. It then fills that row's equipment repeater through TheaterBLL, and its
' diagnosis repeater from the session table "EnteredData" or, failing that, from SurgeryRequestBLL
' and then TheaterBLL. The header's equipment repeater is only bound to an empty table here and is
' later rebuilt from its own controls by the delete command.
#Region "Imports"

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls



Imports Cylaza.Sysatro.CAS.Domain


#End Region

Partial Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' ItemCreated fires for every item, including items rebuilt from view state on postback, so
    ''' the handler is attached again on each request; handlers added with AddHandler do not persist
    ''' between requests. Items without an rptEquipmentHead control are skipped.
    ''' </summary>
    Protected Sub rptBooking_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptBooking.ItemCreated
        Dim rptEquipmentHead As Repeater
        rptEquipmentHead = DirectCast(e.Item.FindControl("rptEquipmentHead"), Repeater)
        If (Not rptEquipmentHead Is Nothing) Then
            AddHandler rptEquipmentHead.ItemCommand, AddressOf rptEquipmentHead_ItemCommand
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the equipment list from the controls currently rendered in the repeater, not from a
    ''' data store, then rebinds it, so a deletion exists only in the page's controls. Command names
    ''' other than DeleteEQItem do nothing.
    ''' </summary>
    Sub rptEquipmentHead_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs)
        Dim dtEquipment As DataTable = New DataTable
        Dim updatedEq As DataRow
        Dim i As Integer
        Dim rptEquipmentHead As Repeater
        rptEquipmentHead = CType(source, Repeater)
        ' The column names must match the names the equipment item template reads when it is
        ' bound.
        dtEquipment.Columns.Add("EQ_NAME")
        dtEquipment.Columns.Add("EQ_CODE")
        dtEquipment.Columns.Add("ItemSlno")
        i = 0
        Select Case e.CommandName
            Case "DeleteEQItem"
                With rptEquipmentHead
                    dtEquipment.Clear()
                    For i = 0 To rptEquipmentHead.Items.Count - 1
                        ' Every item whose hidden code equals the command argument is left out, so
                        ' duplicate codes are all removed together; for items coded A, B, A and
                        ' argument A, only B remains.
                        If e.CommandArgument <> (CType(.Items(i).FindControl("hdnEquipmentCode"), HtmlControls.HtmlInputHidden).Value) Then
                            updatedEq = dtEquipment.NewRow()
                            updatedEq("EQ_NAME") = (CType(.Items(i).FindControl("lblEqName"), Label)).Text
                            updatedEq("EQ_CODE") = (CType(.Items(i).FindControl("hdnEquipmentCode"), HtmlControls.HtmlInputHidden).Value)
                            updatedEq("ItemSlno") = (CType(.Items(i).FindControl("hdnItemSlno"), HtmlControls.HtmlInputHidden).Value)
                            dtEquipment.Rows.Add(updatedEq)
                        End If
                    Next
                    dtEquipment.AcceptChanges()
                    rptEquipmentHead.DataSource = dtEquipment
                    rptEquipmentHead.DataBind()
                End With
        End Select
    End Sub
    Protected Sub rptBooking_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptBooking.ItemDataBound
        ' The priority select takes the value held in the hidden field, but only when that value
        ' is not blank after trimming.
        Dim cmbPriority As HtmlControls.HtmlSelect = CType(e.Item.FindControl("cmbItemPriority"), HtmlControls.HtmlSelect)
        Dim hidPriority As HtmlControls.HtmlInputHidden = CType(e.Item.FindControl("hidPriority"), HtmlControls.HtmlInputHidden)
        If Not IsNothing(hidPriority) AndAlso hidPriority.Value.Trim.Length > 0 Then
            cmbPriority.Value = hidPriority.Value.Trim
        End If

        ' The header row's equipment repeater is bound to an empty table, so it starts with no
        ' items.
        If e.Item.ItemType = ListItemType.Header Then
            Dim repEq As Repeater
            repEq = CType(e.Item.FindControl("rptEquipmentHead"), Repeater)
            If Not IsNothing(repEq) Then
                repEq.DataSource = New DataTable()
                repEq.DataBind()
            End If
        End If

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' A row flagged as removed is still bound fully but not rendered.
            If CType(e.Item.FindControl("hidRemoved"), HtmlControls.HtmlInputHidden).Value = 1 Then
                e.Item.Visible = False
            End If
            'get line of booking details
            'EquipmentAssignmentsByTb_Slno
            Dim strSrCode As String = CType(e.Item.FindControl("hidItemSurCode"), HtmlControls.HtmlInputHidden).Value
            Dim srSlno As String = CType(e.Item.FindControl("HidSrslno"), HtmlControls.HtmlInputHidden).Value
            Dim tbSlno As String = CType(e.Item.FindControl("hidHeadTbslno"), HtmlControls.HtmlInputHidden).Value
            Dim rptEquipment As Repeater
            rptEquipment = CType(e.Item.FindControl("rptEquipment"), Repeater)
            If Not IsNothing(rptEquipment) Then
                Dim objTheaterBLL As TheaterBLL = New TheaterBLL()
                ' Equipment is looked up by the session value "HoCode" and the row's booking
                ' serial; when no rows come back, the repeater is not bound.
                Dim dtEquipment As DataTable = objTheaterBLL.GetEquipmentAssignmentsByTb_Slno(Session("HoCode"), tbSlno)
                If dtEquipment.Rows.Count > 0 Then
                    rptEquipment.DataSource = dtEquipment
                    rptEquipment.DataBind()
                End If
            End If

            Dim rptDiagnosis As Repeater
            rptDiagnosis = CType(e.Item.FindControl("RptDiagnosis"), Repeater)
            ' This schema is only used when the diagnoses are loaded from the database; a table
            ' taken from the session replaces it as it stands.
            Dim dtDignosis As DataTable = New DataTable
            dtDignosis.Columns.Add("DiagnosisName")
            dtDignosis.Columns.Add("DiagnosisCode")
            dtDignosis.Columns.Add("DiagnosisVersion")
            dtDignosis.Columns.Add("DiagnosisLevel")
            dtDignosis.Columns.Add("DiagnosisType")
            dtDignosis.Columns.Add("SrCode")
            dtDignosis.Columns.Add("ItemSlno")
            dtDignosis.Columns.Add("Removed")
            If Not IsNothing(rptDiagnosis) Then

                ' A diagnosis table already in the session takes precedence over the database and
                ' is shared by every booking row, so it is filtered by surgery code below.
                If Not IsNothing(Session("EnteredData")) Then
                    dtDignosis = Session("EnteredData")
                Else
                    Dim srBLL As Cylaza.Sysatro.CAS.Domain.SurgeryRequestBLL = New Cylaza.Sysatro.CAS.Domain.SurgeryRequestBLL
                    ' Lookup order: diagnoses of the surgery request first, and only when there
                    ' are none, diagnoses recorded against the booking serial.
                    Dim dtDiagnosisDatavalue As DataTable = srBLL.GetSurgeryDiagnosis(srSlno, strSrCode)
                    Dim drNewRowdv As DataRow
                    Dim drDiagnosisDatavalues As DataRow
                    If dtDiagnosisDatavalue.Rows.Count > 0 Then
                        For Each drDiagnosisDatavalues In dtDiagnosisDatavalue.Rows
                            drNewRowdv = dtDignosis.NewRow()
                            drNewRowdv("DiagnosisName") = drDiagnosisDatavalues("ICC_desc")
                            drNewRowdv("DiagnosisCode") = drDiagnosisDatavalues("ic_code")
                            drNewRowdv("DiagnosisVersion") = drDiagnosisDatavalues("ICC_VERSION")
                            drNewRowdv("DiagnosisLevel") = drDiagnosisDatavalues("sdn_primary")
                            drNewRowdv("DiagnosisType") = drDiagnosisDatavalues("sdn_report")
                            drNewRowdv("SrCode") = strSrCode
                            ' A blank ItemSlno and a Removed value of 0 go on every row copied
                            ' from the database.
                            drNewRowdv("ItemSlno") = ""
                            drNewRowdv("Removed") = 0
                            dtDignosis.Rows.Add(drNewRowdv)
                        Next
                    Else
                        'Get Diagnosis By Tb_slno
                        Dim objTheaterBLL As TheaterBLL = New TheaterBLL()
                        dtDiagnosisDatavalue = objTheaterBLL.GetDiagnosisByTbSlno(tbSlno)
                        If dtDiagnosisDatavalue.Rows.Count > 0 Then
                            For Each drDiagnosisDatavalues In dtDiagnosisDatavalue.Rows
                                drNewRowdv = dtDignosis.NewRow()
                                drNewRowdv("DiagnosisName") = drDiagnosisDatavalues("ICC_desc")
                                drNewRowdv("DiagnosisCode") = drDiagnosisDatavalues("ic_code")
                                drNewRowdv("DiagnosisVersion") = drDiagnosisDatavalues("ICC_VERSION")
                                drNewRowdv("DiagnosisLevel") = drDiagnosisDatavalues("sdn_primary")
                                drNewRowdv("DiagnosisType") = drDiagnosisDatavalues("sdn_report")
                                drNewRowdv("SrCode") = strSrCode
                                drNewRowdv("ItemSlno") = ""
                                drNewRowdv("Removed") = 0
                                dtDignosis.Rows.Add(drNewRowdv)
                            Next
                        End If
                    End If
                End If

                If (dtDignosis.Rows.Count > 0) Then
                    Dim foundItemRows() As System.Data.DataRow
                    ' Keeps only the diagnoses for this row's surgery code, with single quotes
                    ' doubled so the code stays a literal in the filter expression; for example
                    ' O'Neil becomes 'O''Neil'.
                    foundItemRows = dtDignosis.Select("[SRCODE]='" & CType(e.Item.FindControl("hidItemSurCode"), HtmlControls.HtmlInputHidden).Value.Replace("'", "''") & "'")

                    If foundItemRows.Count > 0 Then

                        ' CopyToDataTable builds a new table holding only the matches; when there
                        ' are none, the table is set to Nothing and the repeater binds with no
                        ' items.
                        dtDignosis = foundItemRows.CopyToDataTable()
                    Else
                        dtDignosis = Nothing

                    End If

                End If
                rptDiagnosis.DataSource = dtDignosis
                rptDiagnosis.DataBind()
                With rptDiagnosis
                    Dim diagIndex As Integer
                    For diagIndex = 0 To rptDiagnosis.Items.Count - 1
                        ' Item i matches row i because the repeater was just bound to this same
                        ' table, so each row's level and type can be selected in its drop-downs.
                        CType(.Items(diagIndex).FindControl("cmbDiagLevel"), DropDownList).SelectedValue = dtDignosis.Rows(diagIndex)("DiagnosisLevel")
                        CType(.Items(diagIndex).FindControl("cmbDiagType"), DropDownList).SelectedValue = dtDignosis.Rows(diagIndex)("DiagnosisType")
                    Next
                End With
            End If
        End If

    End Sub
End Class
