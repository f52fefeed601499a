Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class Theatre_TheatreBookingBegning
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''script1 control.
    '''</summary>
    Protected WithEvents script1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''UpdateProgress1 control.
    '''</summary>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''hidSelDate control.
    '''</summary>
    Protected WithEvents hidSelDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''divTitle control.
    '''</summary>
    Protected WithEvents divTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''HidBlockDays control.
    '''</summary>
    Protected WithEvents HidBlockDays As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnSearch control.
    '''</summary>
    Protected WithEvents btnSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnPrevSurgery control.
    '''</summary>
    Protected WithEvents btnPrevSurgery As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnGetFactor control.
    '''</summary>
    Protected WithEvents BtnGetFactor As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnclose control.
    '''</summary>
    Protected WithEvents btnclose As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnCopyNew control.
    '''</summary>
    Protected WithEvents btnCopyNew As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnOk control.
    '''</summary>
    Protected WithEvents btnOk As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''updMessage control.
    '''</summary>
    Protected WithEvents updMessage As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''divMajorTemplates control.
    '''</summary>
    Protected WithEvents divMajorTemplates As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DivDiagnosisTemp control.
    '''</summary>
    Protected WithEvents DivDiagnosisTemp As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DischargeRequest control.
    '''</summary>
    Protected WithEvents DischargeRequest As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' These helper objects are created anew with every page instance. ASP.NET builds a new page
    ''' object for each request, postbacks included, so nothing stored in these fields survives from
    ''' one request to the next unless it is put in ViewState or Session.
    ''' </summary>
    Private _genFn As GenFunction = New GenFunction()
    ''' <summary>
    ''' This table starts empty on every request. Code that reads it must fill it first in the same
    ''' request, or it will see no rows.
    ''' </summary>
    Private _dt As DataTable = New DataTable()
    Private _pat As PatientBLL = New PatientBLL()
    Private _criteria As Criteria = New Criteria()
    Private _TheaterBLL As TheaterBLL = New TheaterBLL()

    ''' <summary>
    ''' ASP.NET creates the page through a public parameterless constructor. The field initializers
    ''' above run as part of this constructor, before its body, so the helpers exist before any page
    ''' event fires.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This gives typed access to the profile of the current request instead of the untyped
    ''' Context.Profile.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' CType throws InvalidCastException if the profile object is of another type. A
            ' Nothing value passes through as Nothing, so callers must allow for a missing
            ' profile.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' This gives typed access to the application object serving this request. The ASP.global_asax
    ''' type is generated from the site's Global.asax, so this property only compiles where that
    ''' file exists.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            ' The same application object serves many requests, though only one at a time.
            ' Anything stored on it is not tied to this request and must not be treated as
            ' per-user state.
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

End Class
