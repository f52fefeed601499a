Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Builds the hidden field with ID HidSrslno. The container-filling method below adds it as its
    ''' last input, so it renders after the hidden field from control63 and before the closing
    ''' markup chunk. The DebuggerNonUserCode attribute makes the debugger step over this body.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control64() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        ' Setting TemplateControl links the new control to this page, so it resolves relative
        ' paths and resources against the page.
        hidden.TemplateControl = Me
        ' IAttributeAccessor.SetAttribute writes the raw attribute straight into the control's
        ' attribute bag, so the type is emitted exactly as given.
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "HidSrslno"
        Return hidden
    End Function

    ''' <summary>
    ''' Fills the passed container with one fixed sequence of children: literal markup alternating
    ''' with inputs, checkboxes, hidden fields, text areas, buttons, a select and a repeater. Each
    ''' child renders in the order it is added, so moving a call moves that control in the HTML.
    ''' This method sets up no data binding of its own; any binding comes from handlers that the
    ''' builders attach.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(ByVal __ctrl As Control)
        ' Every Control implements IParserAccessor, so this cast works for any container passed
        ' in. AddParsedSubObject appends to its child collection in call order.
        Dim parser As IParserAccessor = __ctrl
        ' CreateResourceBasedLiteralControl takes an offset, a size and an ASCII-only flag and
        ' reads that slice of the page's markup resource. The slices run back to back: 1905 plus
        ' 1377 is 3282, which is where the chunk after check1 starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1905, 1377, True))
        Dim label1 As Label = __BuildControl__control5()
        parser.AddParsedSubObject(label1)
        ' Whitespace literals only carry the source indentation into the rendered HTML, so
        ' dropping them changes spacing but not layout logic.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim input1 As HtmlInputText = __BuildControl__control6()
        parser.AddParsedSubObject(input1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        Dim check1 As HtmlInputCheckBox = __BuildControl__control7()
        parser.AddParsedSubObject(check1)
        ' The slices stay contiguous here too: 3282 plus 263 is 3545, the offset of the chunk that
        ' follows hidden3.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3282, 263, True))
        Dim hidden1 As HtmlInputHidden = __BuildControl__control8()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden2 As HtmlInputHidden = __BuildControl__control9()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden3 As HtmlInputHidden = __BuildControl__control10()
        parser.AddParsedSubObject(hidden3)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3545, 532, True))
        Dim input2 As HtmlInputText = __BuildControl__control11()
        parser.AddParsedSubObject(input2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4077, 737, True))
        Dim input3 As HtmlInputText = __BuildControl__control12()
        parser.AddParsedSubObject(input3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        " & vbCrLf & "                                                                        "))
        Dim check2 As HtmlInputCheckBox = __BuildControl__control13()
        parser.AddParsedSubObject(check2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4814, 721, True))
        Dim select1 As HtmlSelect = __BuildControl__control14()
        parser.AddParsedSubObject(select1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim check3 As HtmlInputCheckBox = __BuildControl__control35()
        parser.AddParsedSubObject(check3)
        ' This label markup sits between check3 and check4 in the child list, so it renders right
        ' after check3. Its for target is fixed text and is not derived from any control's ID.
        parser.AddParsedSubObject(New LiteralControl("<label" & vbCrLf & "                                                                        for=""rptBooking_ctl00_ChkEmergency"">Emergency</label>" & vbCrLf & "                                                                    "))
        Dim check4 As HtmlInputCheckBox = __BuildControl__control36()
        parser.AddParsedSubObject(check4)
        ' Same pattern as the Emergency label: this fixed markup follows check4 and precedes
        ' check5.
        parser.AddParsedSubObject(New LiteralControl("<label" & vbCrLf & "                                                                        for=""rptBooking_ctl00_chkReschedule"">Reschedule</label>" & vbCrLf & "                                                                    "))
        Dim check5 As HtmlInputCheckBox = __BuildControl__control37()
        parser.AddParsedSubObject(check5)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5535, 791, True))
        Dim input4 As HtmlInputText = __BuildControl__control38()
        parser.AddParsedSubObject(input4)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6326, 557, True))
        Dim input5 As HtmlInputText = __BuildControl__control39()
        parser.AddParsedSubObject(input5)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden4 As HtmlInputHidden = __BuildControl__control40()
        parser.AddParsedSubObject(hidden4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden5 As HtmlInputHidden = __BuildControl__control41()
        parser.AddParsedSubObject(hidden5)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6883, 514, True))
        Dim input6 As HtmlInputText = __BuildControl__control42()
        parser.AddParsedSubObject(input6)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden6 As HtmlInputHidden = __BuildControl__control43()
        parser.AddParsedSubObject(hidden6)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden7 As HtmlInputHidden = __BuildControl__control44()
        parser.AddParsedSubObject(hidden7)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7397, 856, True))
        Dim textArea1 As HtmlTextArea = __BuildControl__control45()
        parser.AddParsedSubObject(textArea1)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8253, 429, True))
        Dim input7 As HtmlInputText = __BuildControl__control46()
        parser.AddParsedSubObject(input7)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8682, 601, True))
        Dim input8 As HtmlInputText = __BuildControl__control47()
        parser.AddParsedSubObject(input8)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim hidden8 As HtmlInputHidden = __BuildControl__control48()
        parser.AddParsedSubObject(hidden8)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Dim button1 As Button = __BuildControl__control49()
        parser.AddParsedSubObject(button1)
        ' Opens a scrollable div with a fixed 100px height. The repeater added next becomes the
        ' next child, so its rows render inside this div.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    <div id=""divEquipmentHead"" class=""LGBorder"" style=""width: 82%; height: 100px; overflow-y: auto;"">" & vbCrLf & "                                                                        "))
        Dim repeater1 As Repeater = __BuildControl__control50()
        parser.AddParsedSubObject(repeater1)
        ' Offset 9283 plus length 1332 gives 10615, which is exactly the start of the next
        ' resource chunk. An edit to any chunk's length would shift every later offset.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9283, 1332, True))
        Dim input9 As HtmlInputText = __BuildControl__control59()
        parser.AddParsedSubObject(input9)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        Dim hidden9 As HtmlInputHidden = __BuildControl__control60()
        parser.AddParsedSubObject(hidden9)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10615, 349, True))
        Dim textArea2 As HtmlTextArea = __BuildControl__control61()
        parser.AddParsedSubObject(textArea2)
        ' Opens the btnCloseSurgery div, and button2 is added as the next child, so the button
        ' renders inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    <div id=""btnCloseSurgery"" style=""box-sizing: border-box;"">" & vbCrLf & "                                                                     "))
        Dim button2 As Button = __BuildControl__control62()
        parser.AddParsedSubObject(button2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                                                     " & vbCrLf & "                                                                        "))
        Dim hidden10 As HtmlInputHidden = __BuildControl__control63()
        parser.AddParsedSubObject(hidden10)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        Dim hidden11 As HtmlInputHidden = __BuildControl__control64()
        parser.AddParsedSubObject(hidden11)
        ' Final slice: 10964 plus 530 ends at 11494. Nothing is added after it, so it closes this
        ' container's markup.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10964, 530, True))
    End Sub

    ''' <summary>
    ''' Builds the read-only text box txtItemSurgery. Its value comes only from the DataBinding
    ''' handler wired up below and not from anything set here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control66() As HtmlInputText
        Dim input As New HtmlInputText()
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        ' Disabled renders the disabled attribute. Browsers do not post disabled fields, so a
        ' postback carries no typed value from this box. The readonly attribute set next is
        ' redundant with it for display.
        input.Disabled = True
        CType(input, IAttributeAccessor).SetAttribute("readonly", "")
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 65%;")
        input.ID = "txtItemSurgery"
        ' Attaching the handler here defers the fill until DataBind runs on the enclosing item.
        ' Until then the box is empty.
        AddHandler input.DataBinding, AddressOf __DataBinding__control66
        Return input
    End Function

    ''' <summary>
    ''' Reads the "SugeryName" field, spelled as it stands, from the current row. The data source
    ''' must use exactly this key.
    ''' </summary>
    Public Sub __DataBinding__control66(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        ' The cast throws InvalidCastException unless the binding container is a RepeaterItem.
        ' This box therefore works only inside a Repeater template.
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' DataItem is an Object indexed late-bound by a string key, so the row type must support
        ' that lookup. Convert.ToString returns an empty string for Nothing and for DBNull, so a
        ' missing value shows as a blank box.
        target.Value = System.Convert.ToString(Container.DataItem("SugeryName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Creates the bound literal that supplies the surgery free text as inner content for the text
    ''' area built in control67.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control68() As DataBoundLiteralControl
        ' The two arguments give one static-literal slot and one data-bound slot. Only index 0 is
        ' valid for SetDataBoundString.
        Dim literal As New DataBoundLiteralControl(1, 1)
        AddHandler literal.DataBinding, AddressOf __DataBind__control68
        Return literal
    End Function

    ''' <summary>
    ''' Runs during the literal's own DataBinding event and writes "SurgeryFreeText" into the single
    ''' bound slot.
    ''' </summary>
    Public Sub __DataBind__control68(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The value is formatted with the current culture. A null or DBNull field yields an empty
        ' string, so the text area renders empty.
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("SurgeryFreeText"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the read-only txtItemSurgeryFreeText area. Unlike the inputs, its text is not a value
    ''' attribute; it comes from the bound literal added as its child.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control67() As HtmlTextArea
        Dim textArea As New HtmlTextArea()
        textArea.TemplateControl = Me
        textArea.ID = "txtItemSurgeryFreeText"
        textArea.Cols = 20
        textArea.Rows = 3
        CType(textArea, IAttributeAccessor).SetAttribute("readonly", "")
        ' The style value contains a line break and indentation, and it is emitted inside the
        ' attribute exactly as written.
        CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 95.8%; resize: none;display:block;margin-top:4px;" & vbCrLf & "                                                                height: 25px;")
        ' maxlength is passed through as a plain HTML attribute. This code never checks it.
        CType(textArea, IAttributeAccessor).SetAttribute("maxlength", "2000")
        Dim literal As DataBoundLiteralControl = __BuildControl__control68()
        Dim parser As IParserAccessor = textArea
        ' The bound literal is the text area's only child, so its string becomes the content
        ' between the opening and closing textarea tags.
        parser.AddParsedSubObject(literal)
        Return textArea
    End Function

    ''' <summary>
    ''' Builds hidden field hidItemSurCode. Its value is filled at bind time from the row's
    ''' "SurgCode".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control69() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidItemSurCode"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control69
        Return hidden
    End Function

    ''' <summary>
    ''' Same binding pattern as the surgery name box: the RepeaterItem cast is a precondition, and
    ''' null fields become empty strings.
    ''' </summary>
    Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' A numeric code would be formatted with the current culture. An integer such as 1234
        ' comes out as "1234" with no group separators, because Convert.ToString uses the general
        ' format.
        target.Value = System.Convert.ToString(Container.DataItem("SurgCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidden field hdnItemUniqSlno, filled at bind time from "tbSlnoUniq".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control70() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemUniqSlno"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control70
        Return hidden
    End Function

    ''' <summary>
    ''' Copies "tbSlnoUniq" into the hidden field, giving each repeater row its own value.
    ''' </summary>
    Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("tbSlnoUniq"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidden field hdnItemPrimary, filled at bind time from "PrimarySurgery".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control71() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemPrimary"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control71
        Return hidden
    End Function

    Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' If the column is Boolean, Convert.ToString yields "True" or "False", whatever the
        ' culture. DBNull yields an empty string.
        target.Value = System.Convert.ToString(Container.DataItem("PrimarySurgery"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the disabled, read-only duration box, 50px wide, bound to "Duration".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control72() As HtmlInputText
        Dim input As New HtmlInputText()
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        ' Because the box is disabled, the browser never submits it. Any server-side read of this
        ' box on postback cannot pick up user edits.
        input.Disabled = True
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 50px;")
        CType(input, IAttributeAccessor).SetAttribute("readonly", "")
        input.ID = "txtItemDuration"
        AddHandler input.DataBinding, AddressOf __DataBinding__control72
        Return input
    End Function

    ''' <summary>
    ''' Fills the duration box from the row's "Duration" field.
    ''' </summary>
    Public Sub __DataBinding__control72(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Current-culture formatting affects fractional values. For example, 1.5 renders as "1,5"
        ' under a culture whose decimal separator is a comma.
        target.Value = System.Convert.ToString(Container.DataItem("Duration"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds txtItemScheTime, bound to "ScheStrTime". It gets no style attribute, unlike its
    ''' neighbours, so its width comes from the browser default or a stylesheet.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control73() As HtmlInputText
        Dim input As New HtmlInputText()
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.Disabled = True
        input.ID = "txtItemScheTime"
        CType(input, IAttributeAccessor).SetAttribute("readonly", "")
        AddHandler input.DataBinding, AddressOf __DataBinding__control73
        Return input
    End Function

    Public Sub __DataBinding__control73(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' If the field holds a DateTime rather than a string, the current culture's date and time
        ' pattern decides the shown text.
        target.Value = System.Convert.ToString(Container.DataItem("ScheStrTime"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds hidden field hidPriority, bound to "Priority". This hidden field is the only place in
    ''' this code where the row's priority lands.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control74() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidPriority"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control74
        Return hidden
    End Function

    Public Sub __DataBinding__control74(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The bound priority text is stored as-is. Nothing here selects the matching option in
        ' cmbItemPriority.
        target.Value = System.Convert.ToString(Container.DataItem("Priority"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Each ListItem builder from control76 to control95 returns a fresh item whose Value and Text
    ''' are the same number, from 1 to 20. The posted value therefore equals the visible label.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control76() As ListItem
        Dim item As New ListItem()
        item.Value = "1"
        ' Text and Value are kept identical. Changing one without the other would make the shown
        ' option differ from the submitted value.
        item.Text = "1"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control77() As ListItem
        Dim item As New ListItem()
        item.Value = "2"
        item.Text = "2"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control78() As ListItem
        Dim item As New ListItem()
        item.Value = "3"
        item.Text = "3"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control79() As ListItem
        Dim item As New ListItem()
        item.Value = "4"
        item.Text = "4"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control80() As ListItem
        Dim item As New ListItem()
        item.Value = "5"
        item.Text = "5"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control81() As ListItem
        Dim item As New ListItem()
        item.Value = "6"
        item.Text = "6"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control82() As ListItem
        Dim item As New ListItem()
        item.Value = "7"
        item.Text = "7"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control83() As ListItem
        Dim item As New ListItem()
        item.Value = "8"
        item.Text = "8"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control84() As ListItem
        Dim item As New ListItem()
        item.Value = "9"
        item.Text = "9"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control85() As ListItem
        Dim item As New ListItem()
        ' From this item on the values have two digits, but they remain strings. Any ordering is
        ' set by the order in which the select adds them, not by the values.
        item.Value = "10"
        item.Text = "10"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control86() As ListItem
        Dim item As New ListItem()
        item.Value = "11"
        item.Text = "11"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control87() As ListItem
        Dim item As New ListItem()
        item.Value = "12"
        item.Text = "12"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control88() As ListItem
        Dim item As New ListItem()
        item.Value = "13"
        item.Text = "13"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control89() As ListItem
        Dim item As New ListItem()
        item.Value = "14"
        item.Text = "14"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control90() As ListItem
        Dim item As New ListItem()
        item.Value = "15"
        item.Text = "15"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control91() As ListItem
        Dim item As New ListItem()
        item.Value = "16"
        item.Text = "16"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control92() As ListItem
        Dim item As New ListItem()
        item.Value = "17"
        item.Text = "17"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control93() As ListItem
        Dim item As New ListItem()
        item.Value = "18"
        item.Text = "18"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control94() As ListItem
        Dim item As New ListItem()
        item.Value = "19"
        item.Text = "19"
        Return item
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control95() As ListItem
        Dim item As New ListItem()
        item.Value = "20"
        item.Text = "20"
        Return item
    End Function

    ''' <summary>
    ''' Builds the disabled priority drop-down cmbItemPriority with options 1 to 20. It has no
    ''' DataBinding handler, so binding never changes its selection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control75() As HtmlSelect
        ' A StaticHtmlSelect instance is created and then returned under the HtmlSelect type the
        ' caller expects.
        Dim selectControl As New StaticHtmlSelect()
        selectControl.TemplateControl = Me
        selectControl.ID = "cmbItemPriority"
        CType(selectControl, IAttributeAccessor).SetAttribute("style", "width: 60px;")
        ' Disabled renders the disabled attribute, so browsers show the list greyed out and leave
        ' it out of posted form data.
        selectControl.Disabled = True
        Dim item As ListItem = __BuildControl__control76()
        Dim parser As IParserAccessor = selectControl
        ' Options appear in the order added, 1 first. With no item marked selected, browsers show
        ' the first option, 1.
        parser.AddParsedSubObject(item)
        item = __BuildControl__control77()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control78()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control79()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control80()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control81()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control82()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control83()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control84()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control85()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control86()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control87()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control88()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control89()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control90()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control91()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control92()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control93()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control94()
        parser.AddParsedSubObject(item)
        item = __BuildControl__control95()
        parser.AddParsedSubObject(item)
        ' The select is returned with exactly twenty options. Any extra option needs its own
        ' builder and another AddParsedSubObject call at the chosen position.
        Return selectControl
    End Function
End Class
End Namespace
