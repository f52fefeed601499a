' Builds part of a form's server-side control tree: numeric drop-down options, check boxes, text
' inputs, hidden fields, buttons and a repeater that lists equipment rows. Each builder creates
' one control, ties it to this page through TemplateControl, sets its ID and HTML attributes, and
' returns it for a parent builder to attach. The select builder attaches its option builders in
' order. The repeater builder wires three template builders, which run once for the header, once
' per data row and once for the footer. Per-row controls take their values in DataBinding handlers
' from the current RepeaterItem's DataItem, so they are filled only when the repeater is
' data-bound, and each row's remove button carries that row's equipment code as its command
' argument.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Builds one option for the cmbHeadPriority select. Value and Text are the same string, so the
    ''' posted value matches the label the user sees. The builders that follow use the same pattern
    ''' for 6 through 20, and each call returns a new ListItem.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As ListItem
        Dim item As New ListItem()
        item.Value = "5"
        item.Text = "5"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As ListItem
        Dim item As New ListItem()
        item.Value = "6"
        item.Text = "6"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As ListItem
        Dim item As New ListItem()
        item.Value = "7"
        item.Text = "7"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As ListItem
        Dim item As New ListItem()
        item.Value = "8"
        item.Text = "8"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As ListItem
        Dim item As New ListItem()
        item.Value = "9"
        item.Text = "9"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As ListItem
        Dim item As New ListItem()
        item.Value = "10"
        item.Text = "10"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As ListItem
        Dim item As New ListItem()
        item.Value = "11"
        item.Text = "11"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As ListItem
        Dim item As New ListItem()
        item.Value = "12"
        item.Text = "12"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As ListItem
        Dim item As New ListItem()
        item.Value = "13"
        item.Text = "13"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As ListItem
        Dim item As New ListItem()
        item.Value = "14"
        item.Text = "14"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As ListItem
        Dim item As New ListItem()
        item.Value = "15"
        item.Text = "15"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As ListItem
        Dim item As New ListItem()
        item.Value = "16"
        item.Text = "16"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As ListItem
        Dim item As New ListItem()
        item.Value = "17"
        item.Text = "17"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As ListItem
        Dim item As New ListItem()
        item.Value = "18"
        item.Text = "18"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As ListItem
        Dim item As New ListItem()
        item.Value = "19"
        item.Text = "19"
        Return item
    End Function

    ''' <summary>
    ''' Last option in the select. Its call is the last one made by the select builder, so the list
    ''' ends at 20.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As ListItem
        Dim item As New ListItem()
        item.Value = "20"
        item.Text = "20"
        Return item
    End Function

    ''' <summary>
    ''' Creates cmbHeadPriority as a StaticHtmlSelect but returns it typed as HtmlSelect. Options
    ''' are attached through IParserAccessor.AddParsedSubObject, and the call order is the order
    ''' they appear in the list. Twenty calls are made, and the last sixteen add 5 through 20.
    ''' Reordering the calls reorders the options and changes which one is first, and the browser
    ''' shows the first option as selected when nothing else is chosen.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As HtmlSelect
        Dim selectControl As New StaticHtmlSelect()
        selectControl.TemplateControl = Me
        selectControl.ID = "cmbHeadPriority"
        ' Attributes set through IAttributeAccessor are written onto the rendered tag as given.
        ' The "Mandatory" class is only markup here; nothing in this file checks that a value was
        ' picked.
        DirectCast(selectControl, IAttributeAccessor).SetAttribute("style", "width: 60px;")
        DirectCast(selectControl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Dim parser As IParserAccessor = selectControl
        parser.AddParsedSubObject(__BuildControl__control15())
        parser.AddParsedSubObject(__BuildControl__control16())
        parser.AddParsedSubObject(__BuildControl__control17())
        parser.AddParsedSubObject(__BuildControl__control18())
        parser.AddParsedSubObject(__BuildControl__control19())
        parser.AddParsedSubObject(__BuildControl__control20())
        parser.AddParsedSubObject(__BuildControl__control21())
        parser.AddParsedSubObject(__BuildControl__control22())
        parser.AddParsedSubObject(__BuildControl__control23())
        parser.AddParsedSubObject(__BuildControl__control24())
        parser.AddParsedSubObject(__BuildControl__control25())
        parser.AddParsedSubObject(__BuildControl__control26())
        parser.AddParsedSubObject(__BuildControl__control27())
        parser.AddParsedSubObject(__BuildControl__control28())
        parser.AddParsedSubObject(__BuildControl__control29())
        parser.AddParsedSubObject(__BuildControl__control30())
        parser.AddParsedSubObject(__BuildControl__control31())
        parser.AddParsedSubObject(__BuildControl__control32())
        parser.AddParsedSubObject(__BuildControl__control33())
        parser.AddParsedSubObject(__BuildControl__control34())
        Return selectControl
    End Function

    ''' <summary>
    ''' The three check boxes (ChkEmergency, chkReschedule, chkPacDone) share this shape. Each is a
    ''' plain HtmlInputCheckBox, and its Checked state on post-back comes from whether the browser
    ''' sent the box in the form data.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As HtmlInputCheckBox
        Dim checkBox As New HtmlInputCheckBox()
        checkBox.TemplateControl = Me
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "ChkEmergency"
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("style", "top: -2px;")
        Return checkBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputCheckBox
        Dim checkBox As New HtmlInputCheckBox()
        checkBox.TemplateControl = Me
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "chkReschedule"
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("style", "top: -2px;")
        Return checkBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlInputCheckBox
        Dim checkBox As New HtmlInputCheckBox()
        checkBox.TemplateControl = Me
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "chkPacDone"
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("style", "top: -2px;")
        Return checkBox
    End Function

    ''' <summary>
    ''' Read-only text box: the user cannot type into it, so its value changes only through the
    ''' client-side EndDateSelect() call on click or from server code. Read-only inputs are still
    ''' submitted with the form, unlike disabled ones, so a value placed there in the browser
    ''' reaches the server.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(textBox, IAttributeAccessor).SetAttribute("readonly", "readonly")
        DirectCast(textBox, IAttributeAccessor).SetAttribute("onclick", "EndDateSelect();")
        textBox.ID = "txtSchedEndTime"
        DirectCast(textBox, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return textBox
    End Function

    ''' <summary>
    ''' Plain text box with no attributes beyond its type and ID. The two hidden fields built next
    ''' follow it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "text")
        textBox.ID = "txtICDCode"
        Return textBox
    End Function

    ''' <summary>
    ''' Hidden inputs render nothing visible. They round-trip whatever value the page or browser
    ''' script puts in them, and the value returns on post-back. This one and hidICDVer follow
    ''' txtICDCode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidICD"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidICDVer"
        Return hidden
    End Function

    ''' <summary>
    ''' The type is written as "Text". HTML input types are case-insensitive, so this still renders
    ''' as a text box, and it carries the same "Mandatory" class as the other required-looking
    ''' fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "Text")
        textBox.ID = "txtAnsType"
        DirectCast(textBox, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidAnsType"
        Return hidden
    End Function

    ''' <summary>
    ''' Hidden field with no visible partner in this file. It only carries the value the page sets
    ''' on it across a post-back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnSurgeryStatus"
        Return hidden
    End Function

    ''' <summary>
    ''' The style string contains a line break and indentation between declarations. CSS ignores
    ''' that whitespace, so width, min-height and resize apply as usual. The maxlength of 2000
    ''' limits typing in the browser; this builder does not check the length of what is posted.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As HtmlTextArea
        Dim textArea As New HtmlTextArea()
        textArea.TemplateControl = Me
        textArea.ID = "txtComplications"
        DirectCast(textArea, IAttributeAccessor).SetAttribute("style", "width: 80%; min-height: 30px;" & vbCrLf & "                                                                        resize: none;")
        DirectCast(textArea, IAttributeAccessor).SetAttribute("maxlength", "2000")
        Return textArea
    End Function

    ''' <summary>
    ''' For HtmlInputText, the MaxLength property writes the maxlength attribute. txtRemarks and
    ''' txtEquipment therefore get the same 2000-character browser limit as txtComplications, set
    ''' through a property instead of an attribute.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(textBox, IAttributeAccessor).SetAttribute("style", "width: 80%; height: 30px;")
        textBox.ID = "txtRemarks"
        textBox.MaxLength = 2000
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(textBox, IAttributeAccessor).SetAttribute("style", "width: 80%;")
        textBox.ID = "txtEquipment"
        textBox.MaxLength = 2000
        Return textBox
    End Function

    ''' <summary>
    ''' Hidden field following txtEquipment, round-tripping a value alongside it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnEQCODE"
        Return hidden
    End Function

    ''' <summary>
    ''' ApplyStyleSheetSkin runs before the properties below. Any theme skin for Button is applied
    ''' first, so the explicit ID, CssClass and Text set afterwards take precedence. The inline
    ''' display: none hides the button, but it is still rendered in the page and posts back with
    ''' CommandName AddEquipment if a click is triggered on it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As Button
        Dim addButton As New Button()
        addButton.TemplateControl = Me
        addButton.ApplyStyleSheetSkin(Me)
        addButton.ID = "btnaddEquipment"
        addButton.CssClass = "NewButton"
        addButton.Text = "Add"
        addButton.CommandName = "AddEquipment"
        DirectCast(addButton, IAttributeAccessor).SetAttribute("Style", "display: none;")
        Return addButton
    End Function

    ''' <summary>
    ''' Header template builder, run once when the repeater creates its header. It adds one literal
    ''' read from the page's string resource at offset 0 with size 1378. The three resource literals
    ''' in this file cover one contiguous range: 0 + 1378 = 1378, 1378 + 271 = 1649 and 1649 + 256 =
    ''' 1905. Changing a size without shifting the following offsets would make two literals overlap
    ''' or skip markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control51(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1378, True))
    End Sub

    ''' <summary>
    ''' Row-opening literal. DataBoundLiteralControl(2, 1) holds two static strings and one
    ''' data-bound string, rendered as static 0, bound 0, static 1. Each row therefore outputs the
    ''' &lt;tr&gt; and first &lt;td&gt;, then the row number, then closes that cell and opens the
    ''' next one for the name label.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                                                                                <tr bgcolor=""#F7F7F7"">" & vbCrLf & "                                                                                    <td>" & vbCrLf & "                                                                                        ")
        literal.SetStaticString(1, vbCrLf & "                                                                                    </td>" & vbCrLf & "                                                                                    <td>" & vbCrLf & "                                                                                        ")
        ' The row number is set only when the repeater is data-bound, through this handler.
        AddHandler literal.DataBinding, AddressOf __DataBind__control53
        Return literal
    End Function

    ''' <summary>
    ''' BindingContainer of a control inside an item template is its RepeaterItem. ItemIndex is
    ''' zero-based, so the first row shows 1 (0 + 1) and the fifth row shows 5 (4 + 1). Only the
    ''' item template uses this literal, so header and footer never reach this cast.
    ''' </summary>
    Public Sub __DataBind__control53(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        container = DirectCast(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control54() As Label
        Dim nameLabel As New Label()
        nameLabel.TemplateControl = Me
        nameLabel.ApplyStyleSheetSkin(Me)
        nameLabel.ID = "lblEqName"
        AddHandler nameLabel.DataBinding, AddressOf __DataBinding__control54
        Return nameLabel
    End Function

    ''' <summary>
    ''' DataItem is typed Object, so dataItem("EQ_NAME") is resolved late-bound at run time through
    ''' the item's default indexer, such as a DataRowView column lookup. This compiles only with
    ''' Option Strict Off. A missing EQ_NAME column throws during DataBind, and a DBNull value
    ''' becomes an empty string through Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control54(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim nameLabel As Label = DirectCast(sender, Label)
        container = DirectCast(nameLabel.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        nameLabel.Text = Convert.ToString(dataItem("EQ_NAME"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnEquipmentCode"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control55
        Return hidden
    End Function

    ''' <summary>
    ''' Puts the row's EQ_CODE into a hidden input. The code is posted back with the form and can be
    ''' read from each RepeaterItem's hdnEquipmentCode without binding again.
    ''' </summary>
    Public Sub __DataBinding__control55(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        hidden.Value = Convert.ToString(dataItem("EQ_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control56() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemSlno"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control56
        Return hidden
    End Function

    ''' <summary>
    ''' ItemSlno is looked up by name in the same data row. Renaming that column in the data source
    ''' requires renaming the string here, or binding fails.
    ''' </summary>
    Public Sub __DataBinding__control56(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        container = DirectCast(hidden.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        hidden.Value = Convert.ToString(dataItem("ItemSlno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row remove button. A button inside a repeater item bubbles its command, so a click
    ''' reaches the repeater's ItemCommand event with CommandName DeleteEQItem and the
    ''' CommandArgument set during binding.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control57() As ImageButton
        Dim deleteButton As New ImageButton()
        deleteButton.TemplateControl = Me
        deleteButton.ApplyStyleSheetSkin(Me)
        ' The relative path is resolved against this page's folder through TemplateControl. A page
        ' one folder below the site root therefore loads Img/Clear.png from the root.
        deleteButton.ImageUrl = "../Img/Clear.png"
        DirectCast(deleteButton, IAttributeAccessor).SetAttribute("Style", "padding: 0px; cursor: pointer;" & vbCrLf & "                                                                                            margin-top: 0px;")
        deleteButton.CommandName = "DeleteEQItem"
        deleteButton.CssClass = "NewButton"
        deleteButton.ID = "ImgSDelete"
        deleteButton.ToolTip = "Delete Equipment"
        AddHandler deleteButton.DataBinding, AddressOf __DataBinding__control57
        Return deleteButton
    End Function

    ''' <summary>
    ''' CommandArgument uses EQ_CODE, not ItemSlno. Two rows bound with the same equipment code
    ''' carry the same argument and cannot be told apart by it alone.
    ''' </summary>
    Public Sub __DataBinding__control57(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim deleteButton As ImageButton = DirectCast(sender, ImageButton)
        container = DirectCast(deleteButton.BindingContainer, RepeaterItem)
        Dim dataItem As Object = container.DataItem
        deleteButton.CommandArgument = Convert.ToString(dataItem("EQ_CODE"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template builder, run once per data row into a fresh RepeaterItem. The order of the
    ''' AddParsedSubObject calls is the render order: row-opening literal with the number, name
    ''' label, whitespace, the two hidden fields, a resource literal, the remove button and a
    ''' closing resource literal. Moving a call changes where its control lands inside the row
    ''' markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control52(ByVal __ctrl As Control)
        Dim rowLiteral As DataBoundLiteralControl = __BuildControl__control53()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowLiteral)
        parser.AddParsedSubObject(__BuildControl__control54())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                        "))
        parser.AddParsedSubObject(__BuildControl__control55())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                        "))
        parser.AddParsedSubObject(__BuildControl__control56())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1378, 271, True))
        parser.AddParsedSubObject(__BuildControl__control57())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1649, 256, True))
    End Sub

    ''' <summary>
    ''' Footer builder. It emits only the closing &lt;/table&gt; tag, so the table it closes has to
    ''' be opened before the rows for the output to be valid markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control58(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                </table>" & vbCrLf & "                                                                            "))
    End Sub

    ''' <summary>
    ''' Repeater for the equipment rows. Each template is a CompiledTemplateBuilder wrapping a
    ''' builder method: the header and footer builders run once and the item builder runs once per
    ''' data row. With an empty data source, only the header and footer are created. Each
    ''' RepeaterItem is a naming container, so the repeated IDs (lblEqName, hdnEquipmentCode,
    ''' hdnItemSlno, ImgSDelete) stay unique per row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As Repeater
        Dim equipmentRepeater As New Repeater()
        equipmentRepeater.TemplateControl = Me
        equipmentRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control51))
        equipmentRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control52))
        equipmentRepeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control58))
        equipmentRepeater.ID = "rptEquipmentHead"
        Return equipmentRepeater
    End Function

    ''' <summary>
    ''' Text box at 67% width; the hidDiagnosis hidden field built next follows it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        DirectCast(textBox, IAttributeAccessor).SetAttribute("type", "text")
        DirectCast(textBox, IAttributeAccessor).SetAttribute("style", "width: 67%;")
        textBox.ID = "txtDiagnosis"
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control60() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidDiagnosis"
        Return hidden
    End Function

    ''' <summary>
    ''' Allows 250 characters in the browser, a smaller limit than the 2000 used for the
    ''' complications, remarks and equipment fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control61() As HtmlTextArea
        Dim textArea As New HtmlTextArea()
        textArea.TemplateControl = Me
        textArea.ID = "txtOtherDiagnosis"
        DirectCast(textArea, IAttributeAccessor).SetAttribute("style", "width: 80%; min-height: 90px;" & vbCrLf & "                                                                        resize: none;")
        DirectCast(textArea, IAttributeAccessor).SetAttribute("maxlength", "250")
        Return textArea
    End Function

    ''' <summary>
    ''' Visible Add button, floated right at a fixed 55px width. It posts back with CommandName
    ''' AddRow, and the skin is applied before the explicit properties, as in the other buttons.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control62() As Button
        Dim addButton As New Button()
        addButton.TemplateControl = Me
        addButton.ApplyStyleSheetSkin(Me)
        addButton.ID = "imgAdd"
        addButton.CssClass = "NewButton"
        addButton.Text = "Add"
        DirectCast(addButton, IAttributeAccessor).SetAttribute("Style", "margin-top:2px;position: relative; float: right;width:55px;")
        addButton.CommandName = "AddRow"
        Return addButton
    End Function

    ''' <summary>
    ''' Last hidden field built here. Like the others, it only carries a value set on it across a
    ''' post-back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control63() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidHeadTbslno"
        Return hidden
    End Function

End Class
End Namespace
