Imports System.Globalization
Imports Cylaza.Mediware.CAS.Core
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Theatres, OT tables, surgery requests and theatre bookings.
    ''' </summary>
    Public Class TheaterBLL
        Private Const TimeFormat As String = "yyyy-MM-dd HH:mm:ss"

        ''' <summary>The hospital's theatre settings: the back-dating window in days.</summary>
        Public Function DefaultOutlet(ByVal hoCode As String) As DataTable
            Return Db.Table("SELECT MHN_THEATEDITBLOCKDAYS FROM HOSPITAL_SETTING WHERE MH_CODE = @p0", hoCode)
        End Function

        ''' <summary>The OT tables, of one theatre when its code is given; "" means no filter.</summary>
        Public Function GetTheatreTableDetails(ByVal otCode As String, ByVal theatreCode As String) As DataTable
            Return Db.Table("SELECT OT_CODE, OTC_DESC, TH_CODE FROM OT_TABLE WHERE (@p0 = '' OR OT_CODE = @p0) AND (@p1 = '' OR TH_CODE = @p1) ORDER BY OT_CODE", otCode, theatreCode)
        End Function

        Public Function GetTheatreDetails(ByVal theatreCode As String) As DataTable
            Return Db.Table("SELECT TH_CODE, THC_DESC FROM THEATRE WHERE (@p0 = '' OR TH_CODE = @p0) ORDER BY TH_CODE", theatreCode)
        End Function

        ''' <summary>
        ''' The surgery request lines, with their patient, doctor and anticoagulant details, that the
        ''' page's SQL fragment (for example " and SR_SLNO ='SR001' ") selects; booked ones included.
        ''' </summary>
        Public Function GetSurgeryPendingRequesition(ByVal sqlCriteria As String) As DataTable
            Return Db.Table("SELECT r.SR_SLNO, COALESCE(r.SR_CODE, '') AS SR_CODE, COALESCE(s.SRC_DESC, r.SRC_FREETEXT) AS SRC_DESC, COALESCE(s.SRN_HOURS, 0) AS SRN_HOURS, " &
                "r.REMARKS AS Remarks, r.SRC_RESCHEDULE, r.PRIMARYSURGERY, an.ANC_DESC AS Anc_Desc, r.AN_CODE AS An_Code, r.PRN_PRIORITYSLNO, " &
                "r.PT_NO, p.PTC_PTNAME, a.IP_NO AS ip_no, COALESCE(p.PTC_ADDRESS1, '') || ',' || COALESCE(p.PTC_ADDRESS2, '') || ',' || COALESCE(p.PTC_ADDRESS3, '') || ',' || COALESCE(p.PTC_ADDRESS4, '') AS Address, " &
                "p.PTN_YEARAGE, p.PTN_MONTHAGE, p.PTN_DAYAGE, p.PTC_SEX, r.RQ_DOCODE, COALESCE(d.DOC_NAME, '') AS doc_name, " &
                "r.PRC_ANTICOAGMEDICATION, r.PRC_MEDICINES, r.PRN_STOPMEDICINEDAYS " &
                "FROM SURGERY_REQUEST r JOIN PATIENT p ON p.PT_NO = r.PT_NO LEFT JOIN SURGERY s ON s.SR_CODE = r.SR_CODE " &
                "LEFT JOIN ANAESTHESIA an ON an.AN_CODE = r.AN_CODE LEFT JOIN DOCTOR d ON d.DO_CODE = r.RQ_DOCODE " &
                "LEFT JOIN ADMISSION a ON a.PT_NO = r.PT_NO AND a.IPC_STATUS = 'A' WHERE 1 = 1 " & sqlCriteria)
        End Function

        ''' <summary>The pending surgeries requested under one request number, primary first.</summary>
        Public Function GetSurgeryDetailsFromPendingList(ByVal uniqSrSlno As String) As DataTable
            Return Db.Table("SELECT r.SR_SLNO, r.SR_CODE, s.SRC_DESC, COALESCE(s.SRN_HOURS, 0) AS SRN_HOURS, r.RQ_SURDATE, r.RQ_DATE, r.RQ_DOCODE, d.DOC_NAME, " &
                "r.SRC_RESCHEDULE, r.AN_CODE AS An_Code, an.ANC_DESC AS Anc_Desc, r.SRC_FREETEXT AS SurgeryFreeText, " &
                "(SELECT b.TB_SLNOUNIQ FROM THEATRE_BOOKING b WHERE b.SR_SLNO = r.SR_SLNO AND b.TBC_STATUS <> 'CAN') AS tbSlnoUniq, " &
                "r.PRIMARYSURGERY AS PrimarySurgery, r.REMARKS AS REMARKS " &
                "FROM SURGERY_REQUEST r LEFT JOIN SURGERY s ON s.SR_CODE = r.SR_CODE LEFT JOIN DOCTOR d ON d.DO_CODE = r.RQ_DOCODE " &
                "LEFT JOIN ANAESTHESIA an ON an.AN_CODE = r.AN_CODE WHERE r.RQ_UNIQSLNO = @p0 AND r.SRC_STATUS = 'P' " &
                "ORDER BY r.PRIMARYSURGERY DESC, r.PRN_PRIORITYSLNO", If(uniqSrSlno, ""))
        End Function

        ''' <summary>The equipment asked for on a surgery request line, for the surgery being entered.</summary>
        Public Function GetEquipmentAssignmentsBySrNo(ByVal hoCode As String, ByVal srSlno As String) As DataTable
            Return Db.Table("SELECT e.EQ_NAME, e.EQ_CODE, '' AS ItemSlno FROM SURGERY_REQUEST_EQUIPMENT r JOIN EQUIPMENT e ON e.EQ_CODE = r.EQ_CODE WHERE r.SR_SLNO = @p0", srSlno)
        End Function

        ''' <summary>The equipment saved with a booking line; none for an unsaved line ("").</summary>
        Public Function GetEquipmentAssignmentsByTb_Slno(ByVal hoCode As String, ByVal tbSlno As String) As DataTable
            Return Db.Table("SELECT e.EQ_NAME, e.EQ_CODE FROM THEATRE_BOOKING_EQUIPMENT r JOIN EQUIPMENT e ON e.EQ_CODE = r.EQ_CODE " &
                "WHERE r.TB_SLNO = @p0 AND r.MH_CODE = @p1 AND r.RESOURCE_TYPE = 'EQ' ORDER BY r.PRIORITY_ORDER, r.ROWID", tbSlno, hoCode)
        End Function

        Public Function GetDiagnosisByTbSlno(ByVal tbSlno As String) As DataTable
            Return Db.Table("SELECT i.ICC_DESC AS ICC_desc, d.IC_CODE AS ic_code, d.ICC_VERSION, d.SDN_PRIMARY AS sdn_primary, d.SDN_REPORT AS sdn_report " &
                "FROM THEATRE_BOOKING_DIAGNOSIS d JOIN ICD i ON i.IC_CODE = d.IC_CODE WHERE d.TB_SLNO = @p0 ORDER BY d.ROWID", tbSlno)
        End Function

        ''' <summary>
        ''' The hospital's active bookings (cancelled ones left out): those of the page's pre-quoted
        ''' TB_SLNO list (for example 'A1','B''2') when it is given, otherwise those of the patient,
        ''' and of the doctor when a doctor code is given. The columns are the ones the booking lists
        ''' bind, with the times as "dd/MM/yyyy hh:mm tt" text.
        ''' </summary>
        Public Function GetBookingDetailsWithTbslno(ByVal tbSlnoList As String, ByVal hoCode As String, ByVal ptNo As String, ByVal doCode As String, ByVal status As String) As DataTable
            Dim filter As String = If(tbSlnoList <> "", "b.TB_SLNO IN (" & tbSlnoList & ")", "b.PT_NO = @p1 AND (COALESCE(@p2, '') = '' OR b.DO_CODE = @p2)")
            Dim result As DataTable = Db.Table("SELECT b.SR_CODE AS SurgCode, s.SRC_DESC AS SugeryName, b.DURATION AS Duration, b.TBD_STARTDATE, b.TBD_ENDDATE, " &
                "b.IC_CODE AS ICDCode, b.IC_CODE AS DiagCode, i.ICC_DESC AS Diagnosis, b.PRIORITY AS Priority, b.TB_SLNO, b.SR_SLNO, b.AN_CODE AS An_Code, " &
                "an.ANC_DESC AS Anc_Desc, 1 AS Saved, 0 AS Removed, b.REMARKS AS Remarks, b.EMERGENCY AS Emergency, b.RESCHEDULE AS TBC_RESCHEDULE, " &
                "b.PACDONE AS PacDone, t.THC_DESC AS THEATRENAME, o.OTC_DESC AS TABLENAME, b.TH_CODE AS THCODE, b.OT_CODE AS TBCODE, b.TBC_STATUS, " &
                "(SELECT group_concat(e.EQ_NAME, ', ') FROM THEATRE_BOOKING_EQUIPMENT x JOIN EQUIPMENT e ON e.EQ_CODE = x.EQ_CODE WHERE x.TB_SLNO = b.TB_SLNO) AS EQUIPMENT, " &
                "b.MAJOR_COMPLICTN, b.OTHER_DIAGNOSIS AS OtherDiagnosis, r.SRC_FREETEXT AS SurgeryFreeText, b.TB_SLNOUNIQ AS tbSlnoUniq, b.PRIMARYSURGERY AS PrimarySurgery, " &
                "b.DO_CODE, d.DOC_NAME, b.PAT_TYPE, CASE WHEN b.PAT_TYPE = 'I' THEN b.IP_NO ELSE b.VISIT_KEY END AS IP_NO, " &
                "t.THC_DESC, b.TH_CODE, o.OTC_DESC, b.OT_CODE " &
                "FROM THEATRE_BOOKING b LEFT JOIN SURGERY s ON s.SR_CODE = b.SR_CODE LEFT JOIN ICD i ON i.IC_CODE = b.IC_CODE " &
                "LEFT JOIN ANAESTHESIA an ON an.AN_CODE = b.AN_CODE JOIN THEATRE t ON t.TH_CODE = b.TH_CODE JOIN OT_TABLE o ON o.OT_CODE = b.OT_CODE " &
                "LEFT JOIN DOCTOR d ON d.DO_CODE = b.DO_CODE LEFT JOIN SURGERY_REQUEST r ON r.SR_SLNO = b.SR_SLNO " &
                "WHERE b.MH_CODE = @p0 AND b.TBC_STATUS <> 'CAN' AND " & filter & " ORDER BY b.ID", hoCode, ptNo, doCode)
            result.Columns.Add("ScheStrTime")
            result.Columns.Add("ScheEndTime")
            Dim times As New GenFunction()
            For Each row As DataRow In result.Rows
                row("ScheStrTime") = times.GetDateString(CDate(row("TBD_STARTDATE")), "dd/MM/yyyy hh:mm tt")
                row("ScheEndTime") = times.GetDateString(CDate(row("TBD_ENDDATE")), "dd/MM/yyyy hh:mm tt")
            Next
            Return result
        End Function

        ''' <summary>The doctor's default theatre and anaesthesia type.</summary>
        Public Function GetDefaultTheatreDrWise(ByVal doCode As String) As DataTable
            Return Db.Table("SELECT t.THC_DESC, d.TH_CODE, a.ANC_DESC, d.AN_CODE FROM DOCTOR d LEFT JOIN THEATRE t ON t.TH_CODE = d.TH_CODE " &
                "LEFT JOIN ANAESTHESIA a ON a.AN_CODE = d.AN_CODE WHERE d.DO_CODE = @p0", doCode)
        End Function

        Public Function GetBedAndRoomDetails(ByVal ipNo As String) As DataTable
            Return Db.Table("SELECT BDC_NO, RTC_DESC FROM ADMISSION WHERE IP_NO = @p0", ipNo)
        End Function

        ''' <summary>The patient's visits, the latest first.</summary>
        Public Function GetVisitKey(ByVal ptNo As String, Optional ByVal visitDate As Object = Nothing) As DataTable
            Return Db.Table("SELECT DISTINCT VSC_SLNO, VSD_DATE FROM VISIT WHERE PT_NO = @p0 ORDER BY VSD_DATE DESC", ptNo)
        End Function

        ''' <summary>The visit number and unique visit key of one visit with one doctor.</summary>
        Public Function GetUniqueVisitKey(ByVal vscSlno As Object, ByVal doCode As Object) As DataTable
            Return Db.Table("SELECT VISITNO, VSC_SLNOUNIQ FROM VISIT WHERE VSC_SLNO = @p0 AND DO_CODE = @p1", vscSlno, doCode)
        End Function

        ''' <summary>
        ''' A String warning when the span is not vacant, Nothing when it is. Not vacant means that
        ''' another active booking, on the same OT table or of the same patient, overlaps the span;
        ''' the booking being edited (unique number tbSlnoUniq) does not count, and spans that only
        ''' touch do not overlap.
        ''' </summary>
        Public Function GetTheaterVecantDetails(ByVal otTableCode As String, ByVal fromTime As Date, ByVal toTime As Date, ByVal tbSlnoUniq As String, ByVal ptNo As String) As Object
            Dim clash As String = "SELECT COUNT(*) FROM THEATRE_BOOKING WHERE TBC_STATUS <> 'CAN' AND COALESCE(TB_SLNOUNIQ, '') <> @p0 " &
                "AND TBD_STARTDATE < @p1 AND TBD_ENDDATE > @p2 AND "
            Dim span() As Object = {If(tbSlnoUniq, ""), toTime.ToString(TimeFormat, CultureInfo.InvariantCulture), fromTime.ToString(TimeFormat, CultureInfo.InvariantCulture)}
            Using connection As SqliteConnection = Db.Open()
                If CLng(Db.Command(connection, clash & "OT_CODE = @p3", span(0), span(1), span(2), otTableCode).ExecuteScalar()) > 0 Then
                    Return "The OT table is already booked for this time"
                End If
                If ptNo <> "" AndAlso CLng(Db.Command(connection, clash & "PT_NO = @p3", span(0), span(1), span(2), ptNo).ExecuteScalar()) > 0 Then
                    Return "The patient already has a surgery booked at this time"
                End If
            End Using
            Return Nothing
        End Function

        ''' <summary>
        ''' Saves the page's booking lines in one transaction, in their order: Saved "0" books a new
        ''' line, Saved "1" updates that booking, and Saved "1" with Removed "1" cancels it. Each
        ''' booked line's diagnoses and equipment are replaced by the line's lists, and its request
        ''' line takes the pending request's status. Returns the lines with TBSLNO filled, or
        ''' Nothing after rolling back when anything fails.
        ''' </summary>
        Public Function SaveTheaterBooking(ByVal bookings As List(Of TheaterBookDTO), ByVal pending As PendingSurreqDTO) As List(Of TheaterBookDTO)
            Try
                Using connection As SqliteConnection = Db.Open(), transaction As SqliteTransaction = connection.BeginTransaction()
                    For Each line As TheaterBookDTO In bookings
                        If line.Saved = "1" AndAlso line.Removed = "1" Then
                            Db.Command(connection, "UPDATE THEATRE_BOOKING SET TBC_STATUS = 'CAN' WHERE TB_SLNO = @p0", line.TBSLNO).ExecuteNonQuery()
                            Continue For
                        End If
                        Dim values() As Object = {line.SR_SLNO, line.SrCode, line.Do_Code, line.TH_CODE, line.TablSlno, line.An_Code, line.IC_CODE,
                            line.BookDate.ToString(TimeFormat, CultureInfo.InvariantCulture), line.AproxSchEndTime.ToString(TimeFormat, CultureInfo.InvariantCulture),
                            line.Duration, line.Priority, line.Remarks, line.Emergency, line.Reschedule, line.PacDone, line.PrimarySurgery,
                            Unquote(line.MajorComplications), Unquote(line.OtherDiagnosis), line.TBSLNO}
                        If line.Saved = "1" Then
                            Db.Command(connection, "UPDATE THEATRE_BOOKING SET SR_SLNO = @p0, SR_CODE = @p1, DO_CODE = @p2, TH_CODE = @p3, OT_CODE = @p4, AN_CODE = @p5, " &
                                "IC_CODE = @p6, TBD_STARTDATE = @p7, TBD_ENDDATE = @p8, DURATION = @p9, PRIORITY = @p10, REMARKS = @p11, EMERGENCY = @p12, " &
                                "RESCHEDULE = @p13, PACDONE = @p14, PRIMARYSURGERY = @p15, MAJOR_COMPLICTN = @p16, OTHER_DIAGNOSIS = @p17 WHERE TB_SLNO = @p18", values).ExecuteNonQuery()
                        Else
                            Dim patient() As Object = {pending.MHCode, pending.PT_NO, If(pending.IP_NO <> "", "I", "O"), pending.IP_NO, pending.VisitKey, pending.VisitKeyUnique}
                            Db.Command(connection, "INSERT INTO THEATRE_BOOKING (SR_SLNO, SR_CODE, DO_CODE, TH_CODE, OT_CODE, AN_CODE, IC_CODE, TBD_STARTDATE, TBD_ENDDATE, " &
                                "DURATION, PRIORITY, REMARKS, EMERGENCY, RESCHEDULE, PACDONE, PRIMARYSURGERY, MAJOR_COMPLICTN, OTHER_DIAGNOSIS, MH_CODE, PT_NO, PAT_TYPE, " &
                                "IP_NO, VISIT_KEY, VISIT_KEY_UNIQ) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, " &
                                "@p18, @p19, @p20, @p21, @p22, @p23)", values.Take(18).Concat(patient).ToArray()).ExecuteNonQuery()
                            Dim id As Long = CLng(Db.Command(connection, "SELECT last_insert_rowid()").ExecuteScalar())
                            line.TBSLNO = id.ToString(CultureInfo.InvariantCulture)
                            line.TBSLNOUnique = pending.MHCode & "-" & line.TBSLNO
                            Db.Command(connection, "UPDATE THEATRE_BOOKING SET TB_SLNO = @p0, TB_SLNOUNIQ = @p1 WHERE ID = @p2", line.TBSLNO, line.TBSLNOUnique, id).ExecuteNonQuery()
                        End If
                        Db.Command(connection, "DELETE FROM THEATRE_BOOKING_DIAGNOSIS WHERE TB_SLNO = @p0; DELETE FROM THEATRE_BOOKING_EQUIPMENT WHERE TB_SLNO = @p0", line.TBSLNO).ExecuteNonQuery()
                        For Each diagnosis As SurgeryDignosisDTO In line.DiagnosisList
                            Db.Command(connection, "INSERT INTO THEATRE_BOOKING_DIAGNOSIS VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", line.TBSLNO, diagnosis.ICCode,
                                diagnosis.ICCVersion, diagnosis.SdnPrimary, diagnosis.SdnReport, diagnosis.SrCode, diagnosis.UserCode).ExecuteNonQuery()
                        Next
                        For Each resource As ResourcesAssignmentDto In line.EquipmentList
                            Db.Command(connection, "INSERT INTO THEATRE_BOOKING_EQUIPMENT VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", line.TBSLNO, resource.HoCode,
                                resource.ResourceType, resource.EquipmentCode, resource.PriorityOrder, resource.UserCode).ExecuteNonQuery()
                        Next
                        Db.Command(connection, "UPDATE SURGERY_REQUEST SET SRC_STATUS = @p0 WHERE SR_SLNO = @p1", pending.Status.ToString(), line.SR_SLNO).ExecuteNonQuery()
                    Next
                    transaction.Commit()
                End Using
                Return bookings
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("Method : SaveTheaterBooking , Exception: " & ex.Message, ex, "", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>The page doubles single quotes in the free texts, as for an SQL literal; the typed text is stored.</summary>
        Private Shared Function Unquote(ByVal text As String) As String
            Return If(text, "").Replace("''", "'")
        End Function
    End Class
End Namespace
