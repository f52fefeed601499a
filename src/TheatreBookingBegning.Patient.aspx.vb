' Fills the patient header of a theatre booking page, either from a patient number (LoadPatient)
' or from a surgery requisition number (LoadHead). LoadPatient reads the patient record, builds a
' cleaned address and checks the in-patient list. If the patient is admitted, it shows the doctor,
' bed and room; if not, it swaps the doctor label for a free-text doctor box. LoadHead reads a
' pending requisition and, unless called after a booking, refills the same header controls,
' finding bed and room from the admission status or a visit key. It then renders an anticoagulant
' warning. Both methods write the page-level controls declared at the end, and they log exceptions
' and show an error script rather than rethrowing.
Imports System.Data
Imports System.Text
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Partial Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page

#Region "Variables"
#End Region

#Region "Patient Side"
    ''' <summary>
    ''' A blank or whitespace Ptno only hides the previous-surgery section. Save is enabled at the
    ''' start and is disabled again only when no patient row matches.
    ''' </summary>
    Sub LoadPatient(Optional ByVal Ptno As String = "")
        btnSave.Disabled = False
        Dim objinpat As New InPatientBLL
        Try
            If Ptno.Trim.Length > 0 Then
                divPrevSurgery.Visible = True
                ' Adds a PtNo equality condition to the shared _criteria object, which
                ' RetrieveAsDt then uses to fetch the patient row into the shared _dt.
                _criteria.Add("PtNo", "=", Ptno.Trim, "AND")
                _dt = _pat.RetrieveAsDt(_criteria, "", "")
                If _dt.Rows.Count > 0 Then
                    ''patient Id
                    divPtNo.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PtNo")), "", _dt.Rows(0).Item("PtNo"))
                    ''Patient Name
                    divPtName.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PtFullName")), "", _dt.Rows(0).Item("PtFullName"))
                    ' Each null address part becomes an empty string, so "12 Main St", null,
                    ' "Town", null gives "12 Main St,,Town," before cleanup.
                    Dim str As Object = IIf(IsDBNull(_dt.Rows(0).Item("PtAddress1")), "", _dt.Rows(0).Item("PtAddress1")) _
                    & "," & IIf(IsDBNull(_dt.Rows(0).Item("PtAddress2")), "", _dt.Rows(0).Item("PtAddress2")) _
                    & "," & IIf(IsDBNull(_dt.Rows(0).Item("PtAddress3")), "", _dt.Rows(0).Item("PtAddress3")) & "," & IIf(IsDBNull(_dt.Rows(0).Item("PtAddress4")), "", _dt.Rows(0).Item("PtAddress4"))
                    ' Continuing the example, ",," collapses to "," giving "12 Main St,Town,", and
                    ' Trim drops the edge commas to leave "12 Main St,Town". Four empty parts
                    ' (",,,") end as an empty string. Periods are removed.
                    DivAddress.InnerText = str.ToString.Replace(",,,", ",").Replace(",,", ",").Trim(","c).Replace(".", "")
                    ''Age/Gender 
                    DivAgeGender.InnerText = _dt.Rows(0).Item("PtAge") & "/" & _dt.Rows(0).Item("PtGender")
                    ' Cleared first so an inpatient number, bed and room from an earlier lookup do
                    ' not stay on screen for an outpatient.
                    DivIpNo.InnerText = ""
                    DivBed.InnerText = ""
                    DivRoomtype.InnerText = ""
                    ' Fetches the unfiltered in-patient list and filters it in memory with
                    ' DataTable.Select. Apostrophes are doubled so the patient number stays inside
                    ' the quoted filter literal.
                    Dim _rows() As DataRow = objinpat.GetInPatientList("", "", False, DateTime.MinValue, False, "", "", "", False, "").Select("[pt_no]='" + Ptno.Replace("'", "''") + "'")
                    ' A matching row means the patient is currently admitted; no match is handled
                    ' as an outpatient in the Else branch.
                    If (Not IsNothing(_rows)) And _rows.Count > 0 Then
                        ' Set before the DBNull check; a DBNull IP_NO gives an empty string
                        ' through ToString.
                        DivIpNo.InnerText = _rows(0).Item("IP_NO").ToString
                        If Not IsDBNull(_rows(0).Item("IP_NO")) Then
                            Dim dt As DataTable
                            dt = _TheaterBLL.GetBedAndRoomDetails(_rows(0).Item("IP_NO"))
                            ' Reads the first row directly, so an empty bed result throws and is
                            ' turned into the generic error message by the Catch.
                            DivBed.InnerText = dt.Rows(0).Item("BDC_NO")
                            DivRoomtype.InnerText = dt.Rows(0).Item("RTC_DESC")
                            DivDoctor.InnerText = "Dr . " + _rows(0).Item("DoctorName")
                            hidDocode.Value = _rows(0).Item("do_Code")
                            ' An earlier outpatient lookup may have swapped these two.
                            DivDoctor.Visible = True
                            txtBookDoctor.Visible = False
                            txtTheatre.Focus()
                        End If
                        ''Primary Doctor 
                        If Not IsDBNull(_rows(0).Item("IP_NO")) Then
                            Dim dt As DataTable
                            dt = _TheaterBLL.GetBedAndRoomDetails(_rows(0).Item("IP_NO"))
                            DivBed.InnerText = dt.Rows(0).Item("BDC_NO")
                            DivRoomtype.InnerText = dt.Rows(0).Item("RTC_DESC")
                            DivDoctor.InnerText = "Dr . " + _rows(0).Item("DoctorName")
                            hidDocode.Value = _rows(0).Item("do_Code")
                            txtTheatre.Focus()
                        End If
                    Else
                        ''Primary Doctor OP 
                        DivDoctor.Visible = False
                        txtBookDoctor.Visible = True
                        txtBookDoctor.Focus()
                    End If
                Else
                    ' No patient row matched: warn, return focus to the ID box and keep Save
                    ' disabled until a lookup succeeds.
                    _genFn.RunScript(Me, "ShowError('Warning','Please enter a valid patient ID');", True)
                    txtPatid.Focus()
                    btnSave.Disabled = True
                End If
            Else
                divPrevSurgery.Visible = False
            End If
        Catch ex As Exception
            ' Logs the method name, message and request URL, then shows a generic error; the
            ' exception is not rethrown, so the page keeps rendering.
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Error on loading patient details');", True)
        End Try
    End Sub
#End Region

#Region "LoadHead"
    ''' <summary>
    ''' A non-empty sAfterBook skips refilling the header, so only the anticoagulant alert section
    ''' runs.
    ''' </summary>
    Private Sub LoadHead(ByVal SrSlno As String, Optional ByVal sAfterBook As String = "")
        Try
            Dim _dt As DataTable
            Dim theatBll As New TheaterBLL
            Dim sCriteria As String = ""
            ' The criteria begins with " and ", so it is appended to an existing condition. Quotes
            ' are doubled because the number is concatenated into the text.
            sCriteria = " and SR_SLNO ='" + SrSlno.Trim.Replace("'", "''") + "' "
            _dt = theatBll.GetSurgeryPendingRequesition(sCriteria)
            If _dt.Rows.Count > 0 Then
                If sAfterBook = "" Then
                    divPtNo.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PT_NO")), "", _dt.Rows(0).Item("PT_NO"))
                    txtPatid.Value = IIf(IsDBNull(_dt.Rows(0).Item("PT_NO")), "", _dt.Rows(0).Item("PT_NO"))
                    divPtName.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("PTC_PTNAME")), "", _dt.Rows(0).Item("PTC_PTNAME"))
                    DivIpNo.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("ip_no")), "", _dt.Rows(0).Item("ip_no"))
                    DivAddress.InnerText = IIf(IsDBNull(_dt.Rows(0).Item("Address")), "", _dt.Rows(0).Item("Address").ToString.Replace(",,,", ",").Replace(",,", ",").Trim(","c).Replace(".", ""))
                    ' Example: year 45, month 3, day 10 and sex "M" give "45Y, 3M, 10D/M".
                    DivAgeGender.InnerText = _dt.Rows(0).Item("PTN_YEARAGE") & "Y, " & _dt.Rows(0).Item("PTN_MONTHAGE") & "M, " & _dt.Rows(0).Item("PTN_DAYAGE") & "D/" & _dt.Rows(0).Item("PTC_SEX")

                    Dim billBLL As New BillingBLL
                    Dim ipNo As String = ""
                    ' The code treats "N" as not admitted; any other value is used as the IP
                    ' number for the bed and room lookup.
                    ipNo = billBLL.CheckPatientAdmittedStatus(txtPatid.Value)
                    If ipNo <> "N" Then
                        Dim dt As DataTable
                        dt = theatBll.GetBedAndRoomDetails(ipNo)
                        DivBed.InnerText = dt.Rows(0).Item("BDC_NO")
                        DivRoomtype.InnerText = dt.Rows(0).Item("RTC_DESC")
                    Else
                        ' Not admitted: the first visit-key row's VSC_SLNO and the requisition's
                        ' doctor code are used to look up the unique visit number. It is kept in
                        ' hidden fields for later posts.
                        Dim _dtVisitKey As DataTable = theatBll.GetVisitKey(IIf(IsDBNull(_dt.Rows(0).Item("PT_NO")), "", _dt.Rows(0).Item("PT_NO")), Nothing)
                        If _dtVisitKey.Rows.Count > 0 Then
                            Dim _dtVisitNo As DataTable = theatBll.GetUniqueVisitKey(_dtVisitKey.Rows(0).Item("VSC_SLNO"), _dt.Rows(0).Item("RQ_DOCODE"))
                            If _dtVisitNo.Rows.Count > 0 Then
                                HidVisitKey.Value = IIf(Not IsDBNull(_dtVisitNo.Rows(0).Item("VISITNO")), _dtVisitNo.Rows(0).Item("VISITNO"), "")
                                HidUniqVisitNo.Value = IIf(Not IsDBNull(_dtVisitNo.Rows(0).Item("VSC_SLNOUNIQ")), _dtVisitNo.Rows(0).Item("VSC_SLNOUNIQ"), "")
                            End If
                        End If
                    End If
                    DivDoctor.InnerText = _dt.Rows(0).Item("doc_name").ToString
                    hidDocode.Value = If(Not IsDBNull(_dt.Rows(0).Item("RQ_DOCODE")), _dt.Rows(0).Item("RQ_DOCODE"), "")
                    ' With no requesting doctor code, the doctor label gives way to the free-text
                    ' box, as for an outpatient in LoadPatient.
                    If hidDocode.Value.Trim.Length <= 0 Then
                        DivDoctor.Visible = False
                        txtBookDoctor.Visible = True
                    End If
                End If

                ' Only an exact "Y" triggers the alert. hdnAntoCoag is set here but not cleared
                ' when the value is anything else.
                If _dt.Rows(0).Item("PRC_ANTICOAGMEDICATION").ToString = "Y" Then
                    Dim sbAnti As New StringBuilder
                    hdnAntoCoag.Value = "Y"
                    sbAnti.Append("<table style='width:100%' cellpadding='5' cellspacing='0' class='CommonTable' >")
                    sbAnti.Append("<tr>")
                    sbAnti.Append("<td style='font-size:14px;'> Anticoagulant use : Yes</td>")
                    sbAnti.Append("</tr>")
                    sbAnti.Append("<tr>")
                    ' Medicine text and stop days are HTML-encoded because the table is written
                    ' through InnerHtml.
                    sbAnti.Append("<td style='font-size:14px;white-space: normal;word-break: break-word;'>Medicine : " & HttpUtility.HtmlEncode(_dt.Rows(0).Item("PRC_MEDICINES").ToString) & "</td>")
                    sbAnti.Append("</tr>")
                    sbAnti.Append("<tr>")
                    sbAnti.Append("<td  style='font-size:14px;'> Stop medicine before surgery : " & HttpUtility.HtmlEncode(_dt.Rows(0).Item("PRN_STOPMEDICINEDAYS").ToString) & " Day(s)</td>")
                    sbAnti.Append("</tr>")
                    sbAnti.Append("</table>")
                    divAlert.InnerHtml = sbAnti.ToString
                    ' The popup script runs only while the surgery repeater has fewer than two
                    ' items; otherwise the alert div is hidden on the client.
                    If rptSurgeryList.Items.Count < 2 Then

                        _genFn.RunScript(Me, "AnticoagulantAlert();", True)
                    Else
                        _genFn.RunScript(Me, "$('#divAlert').hide();", True)
                    End If
                End If

            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Error');", True)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Header controls shared by LoadPatient and LoadHead; both methods overwrite their text and
    ''' visibility on each lookup.
    ''' </summary>
    Protected WithEvents divPtName As HtmlGenericControl
    Protected WithEvents DivAgeGender As HtmlGenericControl
    Protected WithEvents DivBed As HtmlGenericControl
    Protected WithEvents DivAddress As HtmlGenericControl
    Protected WithEvents DivDoctor As HtmlGenericControl
    Protected WithEvents DivRoomtype As HtmlGenericControl

    Protected WithEvents divAlert As HtmlGenericControl
End Class
