Option Explicit On


Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    '''<summary>
    '''__BuildControl__control96 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control96() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        ' Builds the emergency check box for a repeater row. The box is disabled and gets its
        ' state only from data binding, so it displays the flag without offering a way to change
        ' it through the form.
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")

        ctrl.ID = "ChkEmergency"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "top: -5px;")
        ' Browsers leave disabled inputs out of the form post. On postback the server cannot read
        ' a user change from this box; its checked state has to come from binding or view state.
        ctrl.Disabled = True

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control96
        Return ctrl 
    End Function

    ''' <summary>
    ''' Runs once per row during binding. The cast of BindingContainer to RepeaterItem ties this
    ''' handler to a repeater item template; placed in any other container, the cast fails.
    ''' </summary>
    Public Sub __DataBinding__control96(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputCheckBox)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' The row value is compared with "Y" through late binding. The result is an Object, which
        ' CType turns into the Boolean that Checked needs. Only a value equal to "Y" checks the
        ' box; "N" or an empty string leave it unchecked.
        target.Checked = CType(Container.DataItem("Emergency") = "Y",Boolean)
    End Sub

    '''<summary>
    '''__BuildControl__control97 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control97() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")

        ' The reschedule flag uses the same disabled, display-only check-box pattern as
        ' ChkEmergency.
        ctrl.ID = "chkReschedule"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "top: -5px;")
        ctrl.Disabled = True

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control97
        Return ctrl 
    End Function

    Public Sub __DataBinding__control97(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputCheckBox)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Reads TBC_RESCHEDULE: a value of "Y" gives a ticked box, and any other value gives an
        ' empty one.
        target.Checked = CType(Container.DataItem("TBC_RESCHEDULE") = "Y",Boolean)
    End Sub

    '''<summary>
    '''__BuildControl__control98 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control98() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")

        ' Same display-only check-box pattern, here for the PacDone flag.
        ctrl.ID = "chkPacDone"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "top: -5px;")
        ctrl.Disabled = True

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control98
        Return ctrl 
    End Function

    Public Sub __DataBinding__control98(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputCheckBox)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Only "Y" in PacDone ticks the box; because the box is disabled, the value it shows is
        ' never changed by the posted form.
        target.Checked = CType(Container.DataItem("PacDone") = "Y",Boolean)
    End Sub

    '''<summary>
    '''__BuildControl__control99 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control99() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' The box is both disabled and read-only. Read-only alone would still submit the value,
        ' but disabled stops the browser from sending it, so the scheduled end time is
        ' display-only.
        ctrl.Disabled = True
        ' The empty attribute value still makes the box read-only, because HTML treats readonly as
        ' a boolean attribute whose presence alone counts.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")

        ctrl.ID = "txtItemSchedEndTime"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control99
        Return ctrl 
    End Function

    Public Sub __DataBinding__control99(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Convert.ToString uses the server's current culture. If ScheEndTime holds a date value,
        ' its display format follows that culture, so the same time can look different on servers
        ' with different culture settings.
        target.Value = Global.System.Convert.ToString(Container.DataItem("ScheEndTime"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control100 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control100() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' This ICD code box is read-only but not disabled. Unlike the end-time box, its value is
        ' submitted with the form.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")

        ctrl.ID = "txtItemICDCode"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control100
        Return ctrl 
    End Function

    Public Sub __DataBinding__control100(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' The same ICDCode is also written into hidItemICD, so each row posts the code twice, once
        ' from each input. The two only differ if something on the client changes one of them.
        target.Value = Global.System.Convert.ToString(Container.DataItem("ICDCode"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control101 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control101() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ' Hidden twin of txtItemICDCode, bound from the same column by __DataBinding__control101.
        ctrl.ID = "hidItemICD"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control101
        Return ctrl 
    End Function

    Public Sub __DataBinding__control101(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        target.Value = Global.System.Convert.ToString(Container.DataItem("ICDCode"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control102 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control102() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        ' The type is written as "Text". HTML input types are case-insensitive, so this renders as
        ' an ordinary text box.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "Text")
        ctrl.Disabled = True
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")

        ctrl.ID = "txtItemAnsType"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control102
        Return ctrl 
    End Function

    Public Sub __DataBinding__control102(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' The visible box shows Anc_Desc, while the hidden fields below hold An_Code. The box is
        ' disabled, so the description is display-only; the code is what comes back on postback.
        target.Value = Global.System.Convert.ToString(Container.DataItem("Anc_Desc"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control103 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control103() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hidItemAnsType"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control103
        Return ctrl 
    End Function

    Public Sub __DataBinding__control103(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Holds An_Code, the code that pairs with the description shown in txtItemAnsType.
        target.Value = Global.System.Convert.ToString(Container.DataItem("An_Code"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control104 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control104() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ' Hidden1 is bound to the same An_Code as hidItemAnsType, so each row posts that code
        ' under two different IDs.
        ctrl.ID = "Hidden1"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control104
        Return ctrl 
    End Function

    Public Sub __DataBinding__control104(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        target.Value = Global.System.Convert.ToString(Container.DataItem("An_Code"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control105 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control105() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hdnTheater"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control105
        Return ctrl 
    End Function

    Public Sub __DataBinding__control105(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' The theatre name is carried only as a hidden value in this row. It is paired with
        ' hdnTheaterCode, which holds THCODE.
        target.Value = Global.System.Convert.ToString(Container.DataItem("THEATRENAME"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control106 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control106() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hdnTable"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control106
        Return ctrl 
    End Function

    Public Sub __DataBinding__control106(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Table name as a hidden value, paired with hdnTableCode, which holds TBCODE. A DBNull
        ' column becomes an empty string.
        target.Value = Global.System.Convert.ToString(Container.DataItem("TABLENAME"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control107 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control107() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hdnTheaterCode"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control107
        Return ctrl 
    End Function

    Public Sub __DataBinding__control107(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Theatre code from THCODE. Along with the name it forms one of the row's two name/code
        ' pairs, the other being the table pair.
        target.Value = Global.System.Convert.ToString(Container.DataItem("THCODE"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control108 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control108() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hdnTableCode"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control108
        Return ctrl 
    End Function

    Public Sub __DataBinding__control108(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Table code from TBCODE, posted with the form like every hidden field in this row.
        target.Value = Global.System.Convert.ToString(Container.DataItem("TBCODE"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control109 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control109() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hdnStatus"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control109
        Return ctrl 
    End Function

    Public Sub __DataBinding__control109(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' TBC_STATUS is copied as text, with DBNull becoming "". Server code comparing the posted
        ' status must therefore handle an empty string.
        target.Value = Global.System.Convert.ToString(Container.DataItem("TBC_STATUS"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control111 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control111() As Global.System.Web.UI.DataBoundLiteralControl

        Dim ctrl As Global.System.Web.UI.DataBoundLiteralControl
        ' One static slot and one bound slot. No static string is ever set, so only the bound
        ' value renders, with nothing around the complication text.
        ctrl = New Global.System.Web.UI.DataBoundLiteralControl(1,1)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control111
        Return ctrl 
    End Function

    Public Sub __DataBind__control111(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl

        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' MAJOR_COMPLICTN becomes the body of txtItemComplications; an empty or DBNull value
        ' leaves the text area empty.
        target.SetDataBoundString( 0 , Global.System.Convert.ToString(Container.DataItem("MAJOR_COMPLICTN"),Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control110 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control110() As Global.System.Web.UI.HtmlControls.HtmlTextArea

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea

        ctrl.TemplateControl = Me

        ctrl.ID = "txtItemComplications"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 65%; min-height: 30px;" & vbCrLf & "                                                                resize: none;")

        ' HtmlTextArea accepts only literal controls as parsed children; adding any other control
        ' type through this call throws. The bound literal is therefore how the text area gets its
        ' content.
        Dim tmp As Global.System.Web.UI.DataBoundLiteralControl = __BuildControl__control111()
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl,Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(tmp)

        Return ctrl 
    End Function

    '''<summary>
    '''__BuildControl__control112 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control112() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 65%;")

        ' Unlike the other text inputs in this file, this one is neither disabled nor read-only,
        ' so its posted value can differ from the bound EQUIPMENT value.
        ctrl.ID = "txtItemEquipment"
        ' The browser enforces MaxLength only while the user types. The server-side Value is not
        ' truncated by this control, so text longer than 2000 characters can still arrive in a
        ' request.
        ctrl.MaxLength = 2000

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control112
        Return ctrl 
    End Function

    Public Sub __DataBinding__control112(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' EQUIPMENT is the starting text; after a postback the box holds whatever the user
        ' submitted.
        target.Value = Global.System.Convert.ToString(Container.DataItem("EQUIPMENT"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control113 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control113() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' Read-only but not disabled, so the diagnosis text is still submitted with the form.
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 67%;")

        ctrl.ID = "txtItemDiagnosis"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control113
        Return ctrl 
    End Function

    Public Sub __DataBinding__control113(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' The visible box shows Diagnosis, while hidItemDiagnosis holds DiagCode. These are two
        ' different columns, so the text and the code can be read separately on the server.
        target.Value = Global.System.Convert.ToString(Container.DataItem("Diagnosis"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control114 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control114() As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        ctrl.ID = "hidItemDiagnosis"

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control114
        Return ctrl 
    End Function

    Public Sub __DataBinding__control114(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Carries DiagCode, the code that goes with the text shown in txtItemDiagnosis.
        target.Value = Global.System.Convert.ToString(Container.DataItem("DiagCode"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control115 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control115() As Global.System.Web.UI.HtmlControls.HtmlInputText

        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")

        ctrl.ID = "txtItemRemarks"
        ' The remarks box is disabled as well as read-only, so it is neither editable nor
        ' submitted. MaxLength has no practical effect while that stays true.
        ctrl.Disabled = True
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 65%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
        ctrl.MaxLength = 2000

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control115
        Return ctrl 
    End Function

    Public Sub __DataBinding__control115(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputText

        target = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' Remarks are shown as bound; an absent value leaves the box empty.
        target.Value = Global.System.Convert.ToString(Container.DataItem("Remarks"),Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control117 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control117() As Global.System.Web.UI.DataBoundLiteralControl

        Dim ctrl As Global.System.Web.UI.DataBoundLiteralControl
        ' Same single-slot literal as __BuildControl__control111. This one becomes the body of
        ' txtItemOtherDiagnosis, built by __BuildControl__control116.
        ctrl = New Global.System.Web.UI.DataBoundLiteralControl(1,1)

        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control117
        Return ctrl 
    End Function

    Public Sub __DataBind__control117(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.WebControls.RepeaterItem
        Dim target As Global.System.Web.UI.DataBoundLiteralControl

        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer,Global.System.Web.UI.WebControls.RepeaterItem)
        ' OtherDiagnosis fills the text area; DBNull or Nothing yields an empty area, not an
        ' error.
        target.SetDataBoundString( 0 , Global.System.Convert.ToString(Container.DataItem("OtherDiagnosis"),Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub


End Class
End Namespace
