Imports System.Globalization
Imports System.IO
Imports Cylaza.Sysatro.CAS.Domain

''' <summary>
''' The rules the page's reads and the save rest on, each test on a fresh database made from the
''' schema and seed (tests.dll.config names App_Data/test.db).
''' </summary>
Public Class DataLayerTests
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own
    ''' business-layer object, and the constructor runs before every test.
    ''' </summary>
    Private ReadOnly _theatre As New TheaterBLL()

    Public Sub New()
        ' Removes App_Data/test.db under the test's base directory before each test, so no test
        ' sees another's writes; File.Delete does nothing when the file is absent.
        File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "test.db"))
    End Sub

    ''' <summary>
    ''' Local midnight of a day plus fractional hours: Day(4, 10.5) is 10:30 four days from today.
    ''' </summary>
    Private Shared Function Day(ByVal days As Integer, ByVal hour As Double) As Date
        Return Date.Today.AddDays(days).AddHours(hour)
    End Function

    ''' <summary>
    ''' A booking line with fixed surgery, doctor, theatre and diagnosis codes. Its end is start +
    ''' 1.5 h, matching Duration "1.5". An empty tbSlno with Saved and Removed "0" marks a new line;
    ''' a TB_SLNO with Removed "1" marks one to cancel.
    ''' </summary>
    Private Shared Function Line(ByVal saved As String, ByVal removed As String, ByVal tbSlno As String, ByVal table As String, ByVal start As Date) As TheaterBookDTO
        Return New TheaterBookDTO With {.Saved = saved, .Removed = removed, .TBSLNO = tbSlno, .TBSLNOUnique = "", .SR_SLNO = "SR001", .SrCode = "S01",
            .Do_Code = "D01", .TH_CODE = "TH1", .TablSlno = table, .An_Code = "GA", .IC_CODE = "K35.8", .BookDate = start, .AproxSchEndTime = start.AddHours(1.5),
            .Duration = "1.5", .Priority = "1", .Remarks = "", .Emergency = "N", .Reschedule = "N", .PacDone = "Y", .PrimarySurgery = "Y",
            .MajorComplications = "", .OtherDiagnosis = ""}
    End Function

    ''' <summary>
    ''' The patient passed with every save in these tests.
    ''' </summary>
    Private Shared ReadOnly Patient As New PendingSurreqDTO With {.Status = "S"c, .MHCode = "MH01", .PT_NO = "P0001", .IP_NO = "IP001", .VisitKey = "", .VisitKeyUnique = ""}

    <Fact>
    Public Sub BookingsAreReadByTbSlnoListOrByPatientAndDoctorWithoutCancelledOnes()
        ' The first argument is a ready-quoted, comma-separated SQL list of TB_SLNO values; the
        ' other filters are left empty.
        Dim bookings As DataTable = _theatre.GetBookingDetailsWithTbslno("'1','2'", "MH01", "", "", "")
        Assert.Equal(2, bookings.Rows.Count)
        Dim first As DataRow = bookings.Rows(0)
        ' ScheStrTime comes back as text, not a Date, formatted dd/MM/yyyy hh:mm tt in the
        ' invariant culture, so 10:00 four days ahead ends in "10:00 AM".
        Assert.Equal(Day(4, 10).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture), first("ScheStrTime"))
        Assert.Equal({"1", "0", "Hernia Repair", "Main Theatre", "TH1", "Table 2", "OT2", "IP001", "I", "Diathermy", "BKD"},
                     {first("Saved").ToString(), first("Removed").ToString(), first("SugeryName"), first("THEATRENAME"), first("THCODE"), first("TABLENAME"), first("TBCODE"), first("IP_NO"), first("PAT_TYPE"), first("EQUIPMENT"), first("TBC_STATUS")})
        Assert.Equal("OP-1001", bookings.Rows(1)("IP_NO"))
        ' With no TB_SLNO list, the patient filters. A doctor of Nothing or "" matches any doctor,
        ' D01 matches the one booking, and D02 matches none.
        Assert.Equal(1, _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0001", Nothing, "").Rows.Count)
        Assert.Equal(1, _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0001", "D01", "").Rows.Count)
        Assert.Equal(0, _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0001", "D02", "").Rows.Count)
        ' The hospital code filters too: booking 1 is not found under MH02.
        Assert.Equal(0, _theatre.GetBookingDetailsWithTbslno("'1'", "MH02", "", "", "").Rows.Count)

        ' A line with Saved and Removed both "1" cancels booking 1. Afterwards neither the TB_SLNO
        ' read nor the patient read returns it, showing that reads leave cancelled bookings out.
        Assert.NotNull(_theatre.SaveTheaterBooking(New List(Of TheaterBookDTO) From {Line("1", "1", "1", "OT2", Day(4, 10))}, Patient))
        Assert.Equal(0, _theatre.GetBookingDetailsWithTbslno("'1'", "MH01", "", "", "").Rows.Count)
        Assert.Equal(0, _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0001", "", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub ARequestIsReadByThePagesFragmentWithItsPatientDoctorAndAnticoagulant()
        ' The argument is a WHERE fragment appended as SQL text. The doubled quote in the next
        ' query makes the literal SR'004, which matches no request.
        Dim request As DataRow = _theatre.GetSurgeryPendingRequesition(" and SR_SLNO ='SR004' ").Rows(0)
        Assert.Equal({"P0003", "Joseph Kurian", "IP002", "7 Temple Street,,,", "67", "M", "D02", "Ravi Nair", "Y", "Warfarin 5 mg", "5", "Knee Arthroscopy", "1.5", "Spinal"},
                     {request("PT_NO"), request("PTC_PTNAME"), request("ip_no"), request("Address"), request("PTN_YEARAGE").ToString(), request("PTC_SEX"), request("RQ_DOCODE"), request("doc_name"),
                      request("PRC_ANTICOAGMEDICATION"), request("PRC_MEDICINES"), request("PRN_STOPMEDICINEDAYS").ToString(), request("SRC_DESC"), request("SRN_HOURS").ToString(), request("Anc_Desc")})
        Assert.Equal(0, _theatre.GetSurgeryPendingRequesition(" and SR_SLNO ='SR''004' ").Rows.Count)

        ' RQ002's pending surgeries come in SR_SLNO order, with RQ_SURDATE as a Date and only an
        ' upper-case REMARKS column. RQ004 and Nothing give empty tables rather than exceptions.
        Dim pending As DataTable = _theatre.GetSurgeryDetailsFromPendingList("RQ002")
        Assert.Equal({"SR002", "SR003"}, pending.Rows.Cast(Of DataRow).Select(Function(r) r("SR_SLNO").ToString()).ToArray())
        Assert.IsType(Of Date)(pending.Rows(0)("RQ_SURDATE"))
        Assert.Equal("Diabetic", pending.Rows(0)("REMARKS"))
        Assert.False(pending.Columns.Cast(Of DataColumn).Any(Function(c) c.ColumnName = "Remarks" OrElse c.ColumnName = "TBC_RESCHEDULE"))
        Assert.Equal(0, _theatre.GetSurgeryDetailsFromPendingList("RQ004").Rows.Count)
        Assert.Equal(0, _theatre.GetSurgeryDetailsFromPendingList(Nothing).Rows.Count)
    End Sub

    <Fact>
    Public Sub AnAdmittedPatientHasABedAndOthersAVisit()
        ' An admitted patient yields the admission number and any other patient yields "N"; that
        ' admission number then finds the bed.
        Assert.Equal("IP001", New BillingBLL().CheckPatientAdmittedStatus("P0001"))
        Assert.Equal("B-12", _theatre.GetBedAndRoomDetails("IP001").Rows(0)("BDC_NO"))
        Assert.Equal("N", New BillingBLL().CheckPatientAdmittedStatus("P0002"))
        ' The visit key found for the outpatient, passed with a doctor code, gives the visit
        ' number and its unique key; a DBNull doctor gives no rows.
        Dim visit As DataRow = _theatre.GetUniqueVisitKey(_theatre.GetVisitKey("P0002", Nothing).Rows(0)("VSC_SLNO"), "D02").Rows(0)
        Assert.Equal({"OP-1001", "VU001"}, {visit("VISITNO"), visit("VSC_SLNOUNIQ")})
        Assert.Equal(0, _theatre.GetUniqueVisitKey("V001", DBNull.Value).Rows.Count)
        ' Only the admitted patients are listed. The codes are sorted because the query's order is
        ' not asserted.
        Assert.Equal({"P0001", "P0003"}, New InPatientBLL().GetInPatientList("", "", False, Date.MinValue, False, "", "", "", False, "").Rows.Cast(Of DataRow).Select(Function(r) r("pt_no").ToString()).OrderBy(Function(p) p).ToArray())
        ' Criteria takes field, operator, value and joining word for each condition.
        Dim criteria As New Criteria
        criteria.Add("PtNo", "=", "P0002", "AND")
        Assert.Equal("Mary Thomas", New PatientBLL().RetrieveAsDt(criteria, "", "").Rows(0)("PtFullName"))
    End Sub

    <Fact>
    Public Sub AnUnsavedLineHasNoEquipmentOrDiagnoses()
        ' An empty TB_SLNO gives an empty table that still has EQ_NAME and EQ_CODE columns, so
        ' code binding it can rely on them.
        Dim equipment As DataTable = _theatre.GetEquipmentAssignmentsByTb_Slno("MH01", "")
        Assert.Equal(0, equipment.Rows.Count)
        Assert.True(equipment.Columns.Contains("EQ_NAME") AndAlso equipment.Columns.Contains("EQ_CODE"))
        Assert.Equal(0, _theatre.GetDiagnosisByTbSlno("").Rows.Count)
        Assert.Equal(0, New SurgeryRequestBLL().GetSurgeryDiagnosis("", "S01").Rows.Count)
        Assert.Equal("K40.9", _theatre.GetDiagnosisByTbSlno("1").Rows(0)("ic_code"))
        Assert.Equal("K35.8", New SurgeryRequestBLL().GetSurgeryDiagnosis("SR001", "S01").Rows(0)("ic_code"))
        Assert.Equal("Laparoscope", _theatre.GetEquipmentAssignmentsBySrNo("MH01", "SR001").Rows(0)("EQ_NAME"))
    End Sub

    <Fact>
    Public Sub ASpanIsVacantUnlessAnotherBookingOfTheTableOrPatientOverlapsIt()
        ' The call returns a String when the span clashes and Nothing when it is vacant. Booking 1
        ' holds OT2 four days ahead from 10:00 and ends by 11:00, as the free 11–12 span shows. So
        ' 10:30–11:30 clashes on the table even for another patient, and P0001 clashes on OT1
        ' through its own booking.
        Assert.IsType(Of String)(_theatre.GetTheaterVecantDetails("OT2", Day(4, 10.5), Day(4, 11.5), "", "P0002"))
        Assert.IsType(Of String)(_theatre.GetTheaterVecantDetails("OT1", Day(4, 9), Day(4, 10.5), "", "P0001"))
        Assert.Null(_theatre.GetTheaterVecantDetails("OT2", Day(4, 11), Day(4, 12), "", "P0001"))
        ' A span ending exactly at 10:00 touches booking 1 without overlapping it, and passing
        ' booking 1's own unique key leaves it out of the check.
        Assert.Null(_theatre.GetTheaterVecantDetails("OT2", Day(4, 8), Day(4, 10), "", "P0001"))
        Assert.Null(_theatre.GetTheaterVecantDetails("OT2", Day(4, 10), Day(4, 11), "MH01-1", "P0001"))
        Assert.Null(_theatre.GetTheaterVecantDetails("OT1", Day(4, 9), Day(4, 10.5), "", ""))
    End Sub

    <Fact>
    Public Sub ASaveInsertsUpdatesAndCancelsInOneCall()
        ' One call inserts a new OT1 line with a diagnosis and equipment, moves booking 1 to 12:00
        ' under surgery S01, and cancels booking 2.
        Dim added As TheaterBookDTO = Line("0", "0", "", "OT1", Day(7, 9))
        added.DiagnosisList.Add(New SurgeryDignosisDTO With {.ICCode = "K35.8", .ICCVersion = "ICD-10", .SdnPrimary = 1, .SdnReport = 2, .SrCode = "S01"})
        added.EquipmentList.Add(New ResourcesAssignmentDto With {.TheatBookSlNo = "", .ResourceType = "EQ", .EquipmentCode = "EQ2", .HoCode = "MH01"})
        Dim updated As TheaterBookDTO = Line("1", "0", "1", "OT2", Day(4, 12))
        updated.MajorComplications = "O''Brien''s note"
        Dim saved As List(Of TheaterBookDTO) = _theatre.SaveTheaterBooking(New List(Of TheaterBookDTO) From {added, updated, Line("1", "1", "2", "OT3", Day(-10, 9))}, Patient)

        ' The insert's new TB_SLNO is written back into the returned list; that is how the test
        ' finds the new row.
        Assert.NotEqual("", saved(0).TBSLNO)
        Dim bookings As DataTable = _theatre.GetBookingDetailsWithTbslno(String.Join(",", saved.Select(Function(x) "'" & x.TBSLNO & "'")), "MH01", "", "", "")
        Assert.Equal({"1", saved(0).TBSLNO}, bookings.Rows.Cast(Of DataRow).Select(Function(r) r("TB_SLNO").ToString()).ToArray())
        ' The doubled quotes sent in MajorComplications are read back as single quotes, so the
        ' save handles that text as SQL-escaped.
        Assert.Equal("O'Brien's note", bookings.Rows(0)("MAJOR_COMPLICTN"))
        Assert.Equal("Appendectomy", bookings.Rows(0)("SugeryName"))
        Assert.Equal(Day(4, 12).ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture), bookings.Rows(0)("ScheStrTime"))
        Assert.Equal("C-Arm", _theatre.GetEquipmentAssignmentsByTb_Slno("MH01", saved(0).TBSLNO).Rows(0)("EQ_NAME"))
        ' Booking 1 has no equipment after the save, while the new line's EQ2 reads back as C-Arm
        ' and its diagnosis keeps SdnReport 2.
        Assert.Equal(0, _theatre.GetEquipmentAssignmentsByTb_Slno("MH01", "1").Rows.Count)
        Assert.Equal("2", _theatre.GetDiagnosisByTbSlno(saved(0).TBSLNO).Rows(0)("sdn_report").ToString())
        ' The insert for SR001 takes RQ001 off the pending list.
        Assert.Equal(0, _theatre.GetSurgeryDetailsFromPendingList("RQ001").Rows.Count)
        ' The new line's 09:00–10:30 now blocks 10:00–11:00 on OT1, while the cancelled booking
        ' frees its OT3 span.
        Assert.IsType(Of String)(_theatre.GetTheaterVecantDetails("OT1", Day(7, 10), Day(7, 11), "", ""))
        Assert.Null(_theatre.GetTheaterVecantDetails("OT3", Day(-10, 9), Day(-10, 10), "", ""))
    End Sub

    <Fact>
    Public Sub AFailedSaveLeavesTheDatabaseAsItWas()
        ' A Nothing theatre code makes the third line fail after an insert and a cancel in the
        ' same call. The save returns Nothing, and the checks below show that both earlier changes
        ' were undone.
        Dim broken As TheaterBookDTO = Line("0", "0", "", "OT1", Day(8, 9))
        broken.TH_CODE = Nothing
        Assert.Null(_theatre.SaveTheaterBooking(New List(Of TheaterBookDTO) From {Line("0", "0", "", "OT1", Day(7, 9)), Line("1", "1", "1", "OT2", Day(4, 10)), broken}, Patient))
        ' Both seeded bookings are still there, the insert's span is still vacant, and RQ001 is
        ' still pending.
        Assert.Equal(2, _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0001", "", "").Rows.Count + _theatre.GetBookingDetailsWithTbslno("", "MH01", "P0002", "", "").Rows.Count)
        Assert.Null(_theatre.GetTheaterVecantDetails("OT1", Day(7, 9), Day(7, 10), "", ""))
        Assert.Equal(1, _theatre.GetSurgeryDetailsFromPendingList("RQ001").Rows.Count)
    End Sub
End Class
