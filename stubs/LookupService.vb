' STAND-IN for the hospital system's look-up service, which is not part of this page. The page's
' script asks it, as the user types, for the entries of one master list whose code or name contains
' the typed text, ignoring case: GET /Theatre/Lookup.axd?list=...&text=...[&theatre=...]. It answers
' them as JSON, each with its code and name (ICD entries also with their version), read from the
' page's own database. Registered in web.config <httpHandlers>.
Imports System.Web.Script.Serialization

Public Class LookupService
    Implements IHttpHandler

    ' The lists the page asks for; "table" holds the tables of one theatre (@p1).
    Private Shared ReadOnly Lists As New Dictionary(Of String, String) From {
        {"surgery", "SELECT SR_CODE AS code, SRC_DESC AS name FROM SURGERY"},
        {"anaesthesia", "SELECT AN_CODE AS code, ANC_DESC AS name FROM ANAESTHESIA"},
        {"icd", "SELECT IC_CODE AS code, ICC_DESC AS name, ICC_VERSION AS version FROM ICD"},
        {"equipment", "SELECT EQ_CODE AS code, EQ_NAME AS name FROM EQUIPMENT"},
        {"theatre", "SELECT TH_CODE AS code, THC_DESC AS name FROM THEATRE"},
        {"table", "SELECT OT_CODE AS code, OTC_DESC AS name FROM OT_TABLE WHERE TH_CODE = @p1"},
        {"doctor", "SELECT DO_CODE AS code, DOC_NAME AS name FROM DOCTOR"}}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim found As DataTable = Db.Table("SELECT * FROM (" & Lists(context.Request.QueryString("list")) & ") WHERE instr(lower(code), lower(@p0)) > 0 " &
            "OR instr(lower(name), lower(@p0)) > 0 ORDER BY name", If(context.Request.QueryString("text"), ""), If(context.Request.QueryString("theatre"), ""))
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(found.Rows.Cast(Of DataRow).Select(
            Function(row) found.Columns.Cast(Of DataColumn).ToDictionary(Function(column) column.ColumnName, Function(column) row(column)))))
    End Sub
End Class
