' Builds part of the theatre booking page's control tree: a repeater whose header, item and footer
' templates come from builder methods, several HTML buttons stored in page fields, and per-row
' hidden inputs and literals that take their values from each bound data item. Builder methods
' only create and configure controls. Values arrive later, when the repeater is data-bound and
' each control's DataBinding handler reads its RepeaterItem container. Every item-level handler
' casts BindingContainer to RepeaterItem, so these controls work only inside a Repeater template.
' The order of AddParsedSubObject calls fixes the order in which the markup renders.
Imports CylazaFx40.Sysatro.CAS.Domain



Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Body of the item template for rptBookingDetHead, called once per data row with __ctrl as
    ''' that row's container. Children are added in markup order: a data-bound literal, two image
    ''' buttons, an input button, then five hidden inputs, each followed by a whitespace literal.
    ''' The final literal closes a div, a table cell and a table row, so the matching opening tags
    ''' must come from earlier content in the same row. Reordering these calls reorders the rendered
    ''' HTML.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control152(ByVal __ctrl As System.Web.UI.Control)
        Dim literal As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control153()
        Dim imageButton1 As System.Web.UI.WebControls.ImageButton
        Dim imageButton2 As System.Web.UI.WebControls.ImageButton
        Dim inputButton As System.Web.UI.HtmlControls.HtmlInputButton
        Dim hidden1 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden2 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden3 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden4 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden5 As System.Web.UI.HtmlControls.HtmlInputHidden
        ' AddParsedSubObject appends each child to the container's Controls collection, so the
        ' rendered order follows the order of the calls below.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
        imageButton1 = Me.__BuildControl__control154()
        parser.AddParsedSubObject(imageButton1)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        imageButton2 = Me.__BuildControl__control155()
        parser.AddParsedSubObject(imageButton2)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        inputButton = Me.__BuildControl__control156()
        parser.AddParsedSubObject(inputButton)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden1 = Me.__BuildControl__control157()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden2 = Me.__BuildControl__control158()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden3 = Me.__BuildControl__control159()
        parser.AddParsedSubObject(hidden3)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden4 = Me.__BuildControl__control160()
        parser.AddParsedSubObject(hidden4)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden5 = Me.__BuildControl__control161()
        parser.AddParsedSubObject(hidden5)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Footer template body, rendered once after all item rows. It emits only the closing table tag
    ''' and whitespace, so the table is closed after the last row however many rows were bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control162(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Stores the new repeater in the page field rptBookingDetHead before configuring it, so page
    ''' code works with this same instance. Each template wraps a builder method in a
    ''' CompiledTemplateBuilder. The repeater runs the header builder once, the item builder once
    ''' per data row and the footer builder once, and only when it is data-bound. Setting
    ''' TemplateControl to Me lets template content resolve paths and resources against this page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptBookingDetHead() As System.Web.UI.WebControls.Repeater
        Dim repeater As New System.Web.UI.WebControls.Repeater()
        Me.rptBookingDetHead = repeater
        repeater.TemplateControl = Me
        repeater.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control151))
        repeater.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control152))
        repeater.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control162))
        repeater.ID = "rptBookingDetHead"
        Return repeater
    End Function

    ''' <summary>
    ''' Invisible button kept in the page field BtnGetFactor. display: none hides it while keeping
    ''' it in the DOM, so client script can still find it by ID or raise a click on it. type=button
    ''' stops the browser from submitting the form natively when it is clicked.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnGetFactor() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim inputButton As New System.Web.UI.HtmlControls.HtmlInputButton()
        Me.BtnGetFactor = inputButton
        inputButton.TemplateControl = Me
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        inputButton.ID = "BtnGetFactor"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none")
        Return inputButton
    End Function

    ''' <summary>
    ''' Visible save button in the page field btnSave. The accesskey S matches the "Alt+S" shown in
    ''' its Value, so the two must change together or the on-screen hint will be wrong. The inline
    ''' style floats it left with a right margin, which places the close button just after it on the
    ''' same line.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnSave() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim inputButton As New System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnSave = inputButton
        inputButton.TemplateControl = Me
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        inputButton.ID = "btnSave"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "S")
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: block; float: left;" & vbCrLf & "                            height: 33px; margin-top: -3px; margin-right: 9px;")
        inputButton.Value = "Save [Alt+S]"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Click here to book Theatre")
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton  BtnStyle")
        Return inputButton
    End Function

    ''' <summary>
    ''' Close button in the page field btnclose. Its accesskey O matches the "Alt+O" in its label.
    ''' Like btnSave it uses type=button, so a click does not submit the form by itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnclose() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim inputButton As New System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnclose = inputButton
        inputButton.TemplateControl = Me
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        inputButton.ID = "btnclose"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "O")
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left; height: 33px;" & vbCrLf & "                            margin-top: -3px;")
        inputButton.Value = "Close [Alt+O]"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Click Here To Close Window")
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
        Return inputButton
    End Function

    ''' <summary>
    ''' Copy button in the page field btnCopyNew, rendered but hidden with display:none. Script or
    ''' server code can reveal it by changing the style without rebuilding the control.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnCopyNew() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim inputButton As New System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnCopyNew = inputButton
        inputButton.TemplateControl = Me
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        inputButton.ID = "btnCopyNew"
        inputButton.Value = "Copy"
        CType(inputButton, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display:none;")
        Return inputButton
    End Function

    ''' <summary>
    ''' Adds one block of static markup whose text is read from the page's resource data, located by
    ''' the numeric arguments, instead of being held in an inline string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control163(ByVal __ctrl As System.Web.UI.Control)
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24060, 1150, True))
    End Sub

    ''' <summary>
    ''' Literal with two static pieces and one data-bound slot, rendered as static 0, bound 0,
    ''' static 1. The static parts open a table row and cell. The slot is filled by
    ''' __DataBind__control165 with the row number, so the first item renders the row and cell
    ''' opening, then "1", then indentation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control165() As System.Web.UI.DataBoundLiteralControl
        Dim literal As New System.Web.UI.DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                            <tr>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        literal.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control165
        Return literal
    End Function

    ''' <summary>
    ''' Runs while each repeater row is data-bound. ItemIndex is zero-based, so adding 1 gives a
    ''' one-based serial: the third row (ItemIndex 2) shows "3". The cast to RepeaterItem throws if
    ''' this literal is ever bound outside a repeater item.
    ''' </summary>
    Public Sub __DataBind__control165(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim literal As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        container = CType(literal.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        literal.SetDataBoundString(0, System.Convert.ToString(container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden input that carries the same one-based row number as the visible serial, so the posted
    ''' form can tell rows apart. Each row reuses the ID hidSlno, but RepeaterItem is a naming
    ''' container, so the rendered names are unique per row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control166() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSlno"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control166
        Return hidden
    End Function

    ''' <summary>
    ''' Same numbering as the visible serial: ItemIndex 0 gives the value "1", ItemIndex 4 gives
    ''' "5".
    ''' </summary>
    Public Sub __DataBinding__control166(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Row-level hidden field for the SR_SLNO column. It is created empty and receives its value
    ''' only when the row is data-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control167() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSrSlno"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control167
        Return hidden
    End Function

    ''' <summary>
    ''' DataItem is indexed by column name through late binding, so the bound object must expose a
    ''' string-keyed default member. Convert.ToString turns DBNull into an empty string, so a null
    ''' SR_SLNO yields an empty hidden value instead of an error.
    ''' </summary>
    Public Sub __DataBinding__control167(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SR_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field holding the row's SRC_DESC text. Like the other hidden inputs it is built
    ''' without a value, and its DataBinding handler fills it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control168() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSirDescription"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control168
        Return hidden
    End Function

    ''' <summary>
    ''' Copies SRC_DESC as current-culture text. A null column becomes an empty string.
    ''' </summary>
    Public Sub __DataBinding__control168(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SRC_DESC"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's SR_CODE value, created with a fixed ID that is scoped by its
    ''' repeater item.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control169() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSrCode"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control169
        Return hidden
    End Function

    ''' <summary>
    ''' Reads SR_CODE from the current row's data item. A null value yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control169(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SR_CODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field holding the row's RQ_DOCODE value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control170() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidDoctor"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control170
        Return hidden
    End Function

    ''' <summary>
    ''' Copies RQ_DOCODE into the hidden value. A null value yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control170(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("RQ_DOCODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's SRN_HOURS value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control171() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSrnhrs"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control171
        Return hidden
    End Function

    ''' <summary>
    ''' Numbers are formatted with the server's current culture. A fractional hour count of one and
    ''' a half appears as "1.5" under a dot-decimal culture and as "1,5" under a comma-decimal
    ''' culture, so any script reading this value must expect either form.
    ''' </summary>
    Public Sub __DataBinding__control171(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SRN_HOURS"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's RQ_DATE, which is filled as fixed-format text rather than as a
    ''' culture-dependent date string.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control172() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidReqDate"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control172
        Return hidden
    End Function

    ''' <summary>
    ''' CDate converts RQ_DATE to a Date, and formatting uses the invariant culture with a 12-hour
    ''' clock and an AM/PM marker. A time of 14:05 therefore ends in "02:05 PM" on any server. CDate
    ''' throws on DBNull, so unlike the text fields this column must be non-null in every row. The
    ''' outer Convert.ToString returns the already-formatted string unchanged.
    ''' </summary>
    Public Sub __DataBinding__control172(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(CDate(container.DataItem("RQ_DATE")).ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's RQ_SURDATE, formatted the same way as hidReqDate.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control173() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidSugDate"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control173
        Return hidden
    End Function

    ''' <summary>
    ''' Uses the same invariant "dd/MM/yyyy hh:mm tt" pattern as RQ_DATE, so both hidden dates can
    ''' be parsed with one pattern. It also throws when RQ_SURDATE is DBNull.
    ''' </summary>
    Public Sub __DataBinding__control173(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(CDate(container.DataItem("RQ_SURDATE")).ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's free-text Remarks.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control174() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidremarks"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control174
        Return hidden
    End Function

    ''' <summary>
    ''' Copies Remarks as-is. A null value yields an empty string, and HtmlInputHidden encodes the
    ''' text when it writes the value attribute.
    ''' </summary>
    Public Sub __DataBinding__control174(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("Remarks"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's SRC_RESCHEDULE value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control175() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidReschedule"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control175
        Return hidden
    End Function

    ''' <summary>
    ''' Reads SRC_RESCHEDULE. A null column yields an empty string, which client code cannot tell
    ''' apart from a stored empty value.
    ''' </summary>
    Public Sub __DataBinding__control175(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SRC_RESCHEDULE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's An_Code value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control176() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidAncode"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control176
        Return hidden
    End Function

    ''' <summary>
    ''' Copies An_Code into the hidden value. A null value yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control176(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("An_Code"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's Anc_Desc value, kept next to hidAncode so a code and its
    ''' description travel together per row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control177() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidAncdesc"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control177
        Return hidden
    End Function

    ''' <summary>
    ''' Copies Anc_Desc. A null value yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control177(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("Anc_Desc"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field, using the ID hidurgeryFreeText as written, for the row's SurgeryFreeText
    ''' column. Script that looks it up must use this exact ID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control178() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidurgeryFreeText"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control178
        Return hidden
    End Function

    ''' <summary>
    ''' Copies SurgeryFreeText. A null value yields an empty string.
    ''' </summary>
    Public Sub __DataBinding__control178(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("SurgeryFreeText"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden field for the row's PrimarySurgery value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control179() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidden.TemplateControl = Me
        hidden.ID = "hidPrimarySurgery"
        CType(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control179
        Return hidden
    End Function

    ''' <summary>
    ''' Reads PrimarySurgery with current-culture formatting. For a Boolean column this gives "True"
    ''' or "False", and for DBNull it gives an empty string.
    ''' </summary>
    Public Sub __DataBinding__control179(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As System.Web.UI.WebControls.RepeaterItem
        Dim hidden As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        container = CType(hidden.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        hidden.Value = System.Convert.ToString(container.DataItem("PrimarySurgery"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Literal with five static pieces and four data-bound slots, rendered as static 0, bound 0,
    ''' static 1, and so on through bound 3, static 4. Each static piece closes a cell and opens the
    ''' next, so each of the four values lands in its own table cell, and the last piece leaves a
    ''' cell open for the content that follows. __DataBind__control180 supplies the four bound
    ''' strings when each row is data-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control180() As System.Web.UI.DataBoundLiteralControl
        Dim literal As New System.Web.UI.DataBoundLiteralControl(5, 4)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        literal.SetStaticString(1, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        literal.SetStaticString(2, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        literal.SetStaticString(3, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        literal.SetStaticString(4, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control180
        Return literal
    End Function
End Class
End Namespace
