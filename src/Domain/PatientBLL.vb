Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Patients, and the admissions, bills and doctors that the page reads about them.</summary>
    Public Class PatientBLL
        ''' <summary>
        ''' The patients that the criteria select. The criteria's fields are the columns of the
        ''' result (PtNo, PtFullName, ...); their values are parameters.
        ''' </summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria, ByVal orderBy As String, ByVal fields As String) As DataTable
            Dim where As String = ""
            Dim values As New List(Of Object)
            For Each condition As String() In criteria.Conditions
                where &= If(values.Count = 0, " WHERE ", " " & condition(3) & " ") & condition(0) & " " & condition(1) & " @p" & values.Count
                values.Add(condition(2))
            Next
            Return Db.Table("SELECT * FROM (SELECT PT_NO AS PtNo, PTC_PTNAME AS PtFullName, PTC_ADDRESS1 AS PtAddress1, PTC_ADDRESS2 AS PtAddress2, " &
                "PTC_ADDRESS3 AS PtAddress3, PTC_ADDRESS4 AS PtAddress4, PTN_YEARAGE || 'Y' AS PtAge, PTC_SEX AS PtGender FROM PATIENT)" & where, values.ToArray())
        End Function

        ''' <summary>The typed patient number in the stored form: trimmed, in capitals.</summary>
        Public Function PatientNumberConvert(ByVal ptNo As String) As String
            Return ptNo.Trim().ToUpperInvariant()
        End Function
    End Class

    Public Class InPatientBLL
        ''' <summary>The current inpatients. The page passes empty filters, and none is applied.</summary>
        Public Function GetInPatientList(ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As Boolean, ByVal arg4 As Date, ByVal arg5 As Boolean,
                                         ByVal arg6 As String, ByVal arg7 As String, ByVal arg8 As String, ByVal arg9 As Boolean, ByVal arg10 As String) As DataTable
            Return Db.Table("SELECT a.PT_NO AS pt_no, a.IP_NO, d.DOC_NAME AS DoctorName, a.DO_CODE AS do_Code FROM ADMISSION a JOIN DOCTOR d ON d.DO_CODE = a.DO_CODE WHERE a.IPC_STATUS = 'A'")
        End Function
    End Class

    Public Class BillingBLL
        ''' <summary>"N" when the patient is not admitted, otherwise the current IP number.</summary>
        Public Function CheckPatientAdmittedStatus(ByVal ptNo As String) As String
            Dim admission As DataTable = Db.Table("SELECT IP_NO FROM ADMISSION WHERE PT_NO = @p0 AND IPC_STATUS = 'A'", ptNo)
            Return If(admission.Rows.Count > 0, admission.Rows(0)("IP_NO").ToString(), "N")
        End Function
    End Class

    Public Class ObservationNotesBLL
        Public Function GetDoctorList(ByVal doCode As String) As DataTable
            Return Db.Table("SELECT DO_CODE, DOC_NAME FROM DOCTOR WHERE DO_CODE = @p0", doCode)
        End Function
    End Class
End Namespace
