Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Reads through Db.Table, so each call opens and closes its own connection.
    ''' </summary>
    Public Class SurgeryRequestBLL
        ''' <summary>The diagnoses recorded on a surgery request line for its surgery.</summary>
        Public Function GetSurgeryDiagnosis(ByVal srSlno As String, ByVal srCode As String) As DataTable
            ' The SURGERY_REQUEST join keeps only diagnoses whose line has SR_CODE equal to
            ' srCode, so a mismatched code, or Nothing (bound as NULL), returns no rows. The
            ' column names match those of GetDiagnosisByTbSlno.
            Return Db.Table("SELECT i.ICC_DESC AS ICC_desc, d.IC_CODE AS ic_code, i.ICC_VERSION, d.SDN_PRIMARY AS sdn_primary, d.SDN_REPORT AS sdn_report " &
                "FROM SURGERY_REQUEST_DIAGNOSIS d JOIN SURGERY_REQUEST r ON r.SR_SLNO = d.SR_SLNO JOIN ICD i ON i.IC_CODE = d.IC_CODE " &
                "WHERE d.SR_SLNO = @p0 AND r.SR_CODE = @p1 ORDER BY d.ROWID", srSlno, srCode)
        End Function
    End Class
End Namespace
