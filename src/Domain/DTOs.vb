Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The patient side of a save: the pending request's status, hospital, patient and stay or visit.</summary>
    Public Class PendingSurreqDTO
        ''' <summary>
        ''' Status is a single Char rather than a String; an unset value is the Char default,
        ''' Chr(0), not Nothing.
        ''' </summary>
        Public Property Status As Char
        Public Property MHCode As String
        Public Property PT_NO As String
        Public Property IP_NO As String
        Public Property VisitKey As String
        Public Property VisitKeyUnique As String
    End Class

    ''' <summary>One booking line as the page's list holds it.</summary>
    Public Class TheaterBookDTO
        Public Property SR_SLNO As String
        ''' <summary>
        ''' BookDate and AproxSchEndTime are Date values, so an unset one holds Date.MinValue rather
        ''' than Nothing.
        ''' </summary>
        Public Property BookDate As Date
        Public Property AproxSchEndTime As Date
        ''' <summary>
        ''' Duration is plain text, and nothing in this class ties it to BookDate or
        ''' AproxSchEndTime, so it can disagree with them.
        ''' </summary>
        Public Property Duration As String
        Public Property IC_CODE As String
        Public Property Priority As String
        Public Property SrCode As String
        Public Property An_Code As String
        Public Property TH_CODE As String
        Public Property TablSlno As String
        Public Property TBSLNO As String
        Public Property TBSLNOUnique As String
        Public Property PrimarySurgery As String
        Public Property Do_Code As String
        ''' <summary>
        ''' Saved, Removed, Emergency, Reschedule and PacDone are Strings, not Booleans, so an unset
        ''' one is Nothing rather than False.
        ''' </summary>
        Public Property Saved As String
        Public Property Removed As String
        Public Property Remarks As String
        Public Property Emergency As String
        Public Property Reschedule As String
        Public Property PacDone As String
        Public Property MajorComplications As String
        Public Property OtherDiagnosis As String
        ''' <summary>
        ''' Each new instance gets empty lists from these initializers, so they start non-Nothing,
        ''' but the setters can still replace them with Nothing.
        ''' </summary>
        Public Property DiagnosisList As New List(Of SurgeryDignosisDTO)
        Public Property EquipmentList As New List(Of ResourcesAssignmentDto)
    End Class

    ''' <summary>One diagnosis of a booking line.</summary>
    Public Class SurgeryDignosisDTO
        Public Property ICCode As String
        Public Property ICCVersion As String
        Public Property MultiHospitalCode As String
        Public Property Ptno As String
        ''' <summary>
        ''' SdnPrimary and SdnReport are Integers and default to 0 when not set.
        ''' </summary>
        Public Property SdnPrimary As Integer
        Public Property SdnReport As Integer
        Public Property SrCode As String
        Public Property SrSlno As String
        Public Property UserCode As String
    End Class

    ''' <summary>One resource (equipment, type "EQ") assigned to a booking line.</summary>
    Public Class ResourcesAssignmentDto
        Public Property TheatBookSlNo As String
        Public Property ResourceType As String
        Public Property EquipmentCode As String
        ''' <summary>
        ''' PriorityOrder defaults to 0, so entries that never set it all share the same order
        ''' value.
        ''' </summary>
        Public Property PriorityOrder As Integer
        Public Property UserCode As String
        Public Property HoCode As String
    End Class
End Namespace
