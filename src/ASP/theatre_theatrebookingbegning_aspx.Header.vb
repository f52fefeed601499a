' Builds the server-side controls of the theatre booking page at
' ~/Theatre/TheatreBookingBegning.aspx, on top of Theatre_TheatreBookingBegning, whose fields most
' builders fill. Each __BuildControl function makes one control, gives it an ID and HTML
' attributes, stores it in the matching page field when one exists, and returns it so the caller
' can place it in the control tree. Composite builders such as __BuildControldivPrevSurgery call
' other builders and put literal HTML between their results, so call order decides render order.
' The constructor first runs one-time setup shared by all instances, guarded by the Shared fields.
Imports CoreDatabase
Imports System.Web
Imports System.Web.Services
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports BaseC
Imports System.Web.Script.Serialization
Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Shared across every instance of the page class: False until the first constructor has read
    ''' the string resource and file dependencies, then True so later instances skip that work.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the result of ReadStringResource, kept once for the type rather than read again per
    ''' request.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list for the .aspx and its .aspx.vb code file, built once by the first
    ''' constructor.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs on every request that creates this page. Later instances reuse the Shared values set by
    ''' the first.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Theatre/TheatreBookingBegning.aspx"
        ' The guard depends on __initialized being set only after both Shared values are assigned.
        ' If it were set earlier, a failure in between would leave later instances skipping setup
        ' with the Shared values still Nothing.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' New String(1) makes an array with upper bound 1, so it holds exactly two entries:
            ' the page and its code file.
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/Theatre/TheatreBookingBegning.aspx"
            dependencies(1) = "~/Theatre/TheatreBookingBegning.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 lets one request run for about 347 days
        ' (30000000 / 86400) before ASP.NET stops it.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic name-based wiring of page events, so handlers such as
    ''' Page_Load run only if attached with Handles or AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the ScriptManager that UpdatePanel and UpdateProgress controls on this page need for
    ''' partial-page updates.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlscript1() As ScriptManager
        Dim ctrl As New ScriptManager()
        ' The field is assigned before the ID is set, so the page field and the tree refer to the
        ' same instance.
        script1 = ctrl
        ctrl.ID = "script1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Template body for UpdateProgress1. It is called with the template container each time the
    ''' progress template is instantiated, and adds a single literal holding the "Processing..
    ''' Please Wait..." div.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdateProgress1() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        UpdateProgress1 = ctrl
        ' CompiledTemplateBuilder delays the call to __BuildControl__control2 until the template
        ' is instantiated, so the literal is created per container rather than once here.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
        ctrl.ID = "UpdateProgress1"
        ' Ties the progress display to the panel with ID "updMessage", so the wait message shows
        ' only during asynchronous postbacks from that panel.
        ctrl.AssociatedUpdatePanelID = "updMessage"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input whose value goes to the server with each postback and can be set by client
    ''' script, so it carries state between browser and server.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidSelDate() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidSelDate = ctrl
        ctrl.TemplateControl = Me
        ' SetAttribute writes type="hidden" directly into the rendered attributes.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSelDate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Title bar div with class TitleDisplay and the fixed text "Book Theatre".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivTitle() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divTitle = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
        ctrl.ID = "divTitle"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Book Theatre"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Close-button container. The img inside is a literal, not a server control, so only client
    ''' script can reach it, through its id btnDialogClose.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivRightCloseButton11() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivRightCloseButton11 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivRightCloseButton11"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close"">" & vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input with the same shape as hidSelDate: no initial value, read or written by script
    ''' and postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHidBlockDays() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        HidBlockDays = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidBlockDays"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hdnAntoCoag, built the same way as the other hidden fields, with no initial
    ''' value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnAntoCoag() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnAntoCoag = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnAntoCoag"
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty display div with class bedshift_popup_txt2. Its only content is a whitespace literal,
    ''' so any visible text has to come from server code or client script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivPtNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divPtNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divPtNo"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        ' The whitespace literal becomes the div's only child, so InnerText or InnerHtml set later
        ' replaces it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Patient id text box, marked Mandatory and autofocus.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatid() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPatid = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autofocus", "true")
        ctrl.ID = "txtPatid"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ' With Visible False the input is not rendered at all. The browser sees neither the box
        ' nor its autofocus, and no value posts back, until server code sets Visible to True.
        ctrl.Visible = False
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%; font-size: 1em; float: left; color: #076BAD;" & vbCrLf & "                                        font-family: Arial, Helvetica, sans-serif; font-weight: bold;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Button rendered with display:none, so it is hidden but still present in the page and can be
    ''' triggered from script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSearch() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnSearch = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSearch"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Name display div, same pattern as divPtNo plus a 90% width.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivPtName() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divPtName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divPtName"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Display div kept on one line by white-space:nowrap, so long content overflows instead of
    ''' wrapping.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivAgeGender() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivAgeGender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivAgeGender"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;white-space:nowrap;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty display div at 90% width in the shared popup text style.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivBed() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivBed = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivBed"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Button with a fixed caption "Prev. Surgery View". Its extra class PrevSurgery lets styles or
    ''' script select it apart from other NewButton elements.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnPrevSurgery() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnPrevSurgery = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnPrevSurgery"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "float: right; margin-top: 1px;")
        ctrl.Value = "Prev. Surgery View"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton PrevSurgery")
        Return ctrl
    End Function

    ''' <summary>
    ''' Button captioned "Prev. Request View". It is added only by __BuildControldivPrevSurgery,
    ''' which places it under the surgery button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnPendingRequest() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnPendingRequest = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnPendingRequest"
        ctrl.Value = "Prev. Request View"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return ctrl
    End Function

    ''' <summary>
    ''' Container that stacks the two history buttons: each button sits in its own inner div with a
    ''' br between them, so they render in two rows.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivPrevSurgery() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divPrevSurgery = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divPrevSurgery"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left; float: left; width: 90%;")
        ' Local variables hold the buttons only long enough to add them. The builders have already
        ' stored each one in its page field.
        Dim prevSurgeryButton, pendingRequestButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        ' Literals and controls are added in strict order; swapping any AddParsedSubObject call
        ' would move the button outside its intended inner div.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div style=""margin-bottom: 10px; float: left"">" & vbCrLf & "                                            "))
        prevSurgeryButton = __BuildControlbtnPrevSurgery()
        parser.AddParsedSubObject(prevSurgeryButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                        <br />" & vbCrLf & "                                        <div>" & vbCrLf & "                                            "))
        ' Built after the first button's closing literal so it lands in the second inner div.
        pendingRequestButton = __BuildControlbtnPendingRequest()
        parser.AddParsedSubObject(pendingRequestButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty display div for DivIpNo in the shared popup text class.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivIpNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivIpNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivIpNo"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Address display div styled to wrap long words, so unbroken text does not push past the 90%
    ''' width.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivAddress() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivAddress = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivAddress"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%; /*margin-left: 3%; */ word-wrap: break-word;" & vbCrLf & "                                        white-space: initial;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Doctor text box with browser autocomplete off and class Mandatory.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBookDoctor() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtBookDoctor = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' Starts invisible like txtPatid: not rendered and not posted until server code sets
        ' Visible to True.
        ctrl.Visible = False
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtBookDoctor"
        Return ctrl
    End Function

    ''' <summary>
    ''' Doctor display div. Its style string also contains a CSS comment that has no effect.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivDoctor() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivDoctor = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivDoctor"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%; /*margin-left: -3%; */")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Room type display div, same pattern as DivBed.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDivRoomtype() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivRoomtype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivRoomtype"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hidDocode. Here the ID is set before the type attribute, which does not change
    ''' the rendered output.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidDocode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidDocode = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidDocode"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input HidVisitKey, carried across postbacks with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHidVisitKey() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        HidVisitKey = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidVisitKey"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input HidUniqVisitNo, same pattern as HidVisitKey.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHidUniqVisitNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        HidUniqVisitNo = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidUniqVisitNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Theatre text box, placeholder "Theatre", 25% wide, with autocomplete off so browser
    ''' suggestions do not cover the page's own lookup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtTheatre() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtTheatre = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autofocus", "true")
        ' The embedded line break and spaces in the style value are whitespace inside CSS, so
        ' browsers treat it as width then margin-right.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 25%;" & vbCrLf & "                                margin-right: 2%;")
        ctrl.ID = "txtTheatre"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Theatre")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hidTheatreCode, paired on the page with the visible txtTheatre box.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidTheatreCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidTheatreCode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidTheatreCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Table text box, placeholder "Table", same 25% width as txtTheatre so the two sit side by
    ''' side.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtThTable() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtThTable = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.ID = "txtThTable"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Table")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 25%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hidThTable, paired with txtThTable.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidThTable() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidThTable = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidThTable"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hidsrcslno, same pattern as the other hidden fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidsrcslno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidsrcslno = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidsrcslno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Label with ID divSurgeryText. It is not stored in a page field, so code reaches it only
    ''' through the returned reference or the control tree.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As Label
        Dim ctrl As New Label()
        ctrl.TemplateControl = Me
        ' Applies the page theme's skin for Label, if any, before the inline style is set. The
        ' inline style then overrides the skin where they overlap.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "divSurgeryText"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "color: red;font-weight: bold; white-space: normal;" & vbCrLf & "                                                                        word-break: break-word;display: block;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Text box with ID txtHeadSurgery, not stored in a field, 67% wide and marked Mandatory.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 67%;")
        ctrl.ID = "txtHeadSurgery"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox with ID chkAllSurgery, returned without a page field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkAllSurgery"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hidHeadSurCode. This builder and the next two make hidden fields that live only
    ''' in the control tree.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidHeadSurCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hdnHeadUniqSlno, with no initial value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnHeadUniqSlno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden input hdnHeadPrimary. It sits beside the chkHeadPrimary checkbox built by
    ''' __BuildControl__control13.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnHeadPrimary"
        Return ctrl
    End Function

    ''' <summary>
    ''' Duration text box. MaxLength 4 caps typed input at four characters, so "9999" fits but
    ''' "10000" does not.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' MaxLength only limits typing in the browser; a longer value can still reach the server
        ' in a crafted post.
        ctrl.MaxLength = 4
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50px;")
        ctrl.ID = "txtDuration"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' Time text box that users cannot type into. Its value changes only through script, starting
    ''' from the onclick handler FromdatepickerSet().
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' Readonly inputs still submit their value with the form, unlike disabled ones, so
        ' whatever the picker sets posts back.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "FromdatepickerSet();")
        ctrl.ID = "txtShFrmTime"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox with ID chkHeadPrimary, offset 10px from the control before it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkHeadPrimary"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;margin-left: 10px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' List item whose value and text are both "1", so the selected value and the displayed text
    ''' read the same. It is returned for the caller to add to a list control.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As ListItem
        Dim item As New ListItem()
        item.Value = "1"
        item.Text = "1"
        Return item
    End Function

    ''' <summary>
    ''' Second item of the fixed 1 to 4 sequence, value and text "2".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As ListItem
        Dim item As New ListItem()
        item.Value = "2"
        item.Text = "2"
        Return item
    End Function

    ''' <summary>
    ''' Third item, value and text "3".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ListItem
        Dim item As New ListItem()
        item.Value = "3"
        item.Text = "3"
        Return item
    End Function

    ''' <summary>
    ''' Fourth item, value and text "4".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As ListItem
        Dim item As New ListItem()
        item.Value = "4"
        item.Text = "4"
        Return item
    End Function

End Class
End Namespace
