Option Explicit On

Imports System.Web
Imports System.Web.Caching
Imports System.Web.Security
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts


Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Builds the multi-line text area for other diagnoses. Its body is not a fixed string. It is
    ''' the child literal from __BuildControl__control117, whose single bound slot receives the
    ''' row's OtherDiagnosis value when the enclosing repeater item is data-bound.
    ''' </summary>
    Private Function __BuildControl__control116() As System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlTextArea
        ctrl.TemplateControl = Me
        ctrl.ID = "txtItemOtherDiagnosis"
        ' The CSS value contains a line break and indentation between declarations. Browsers treat
        ' that whitespace as ordinary separators, so width, min-height and resize all still apply.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 80%; min-height: 90px;" & vbCrLf & "                                                                        resize: none;")
        Dim ctrl2 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control117()
        ' Attaching the literal through IParserAccessor makes it the text area's inner text. The
        ' box therefore shows exactly what __DataBind__control117 writes, and an empty or DBNull
        ' OtherDiagnosis gives an empty box.
        CType(ctrl, System.Web.UI.IParserAccessor).AddParsedSubObject(ctrl2)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the per-row edit button. Inside a repeater item, a click raises a command that
    ''' bubbles up to the repeater's ItemCommand event. That event carries CommandName "EditItem"
    ''' and the CommandArgument assigned during binding.
    ''' </summary>
    Private Function __BuildControl__control118() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me
        ' The stylesheet skin is applied before the explicit settings below, so every property set
        ' afterwards in this method overrides the skin's value for that property.
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 3px; float: right; width: 17px;" & vbCrLf & "                                                                    height: 17px;")
        ctrl.CommandName = "EditItem"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        ' The "~" path is resolved against the application root through the TemplateControl
        ' assigned above, so the image address does not depend on the page's folder.
        ctrl.ImageUrl = "~/img/Edit.png"
        ctrl.ID = "imgEdit"
        ctrl.ToolTip = "Edit"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control118
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs once per row while the repeater binds. It takes the row position from the enclosing
    ''' RepeaterItem rather than from the data, so it gives a number whatever shape the data item
    ''' has.
    ''' </summary>
    Public Sub __DataBinding__control118(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton
        target = CType(sender, System.Web.UI.WebControls.ImageButton)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' CommandArgument is one-based: the first row (ItemIndex 0) gets "1" and the fourth row
        ' gets "4". Code that maps the argument back to the repeater's Items, or to a data row,
        ' must subtract 1. __DataBinding__control125 applies the same ItemIndex + 1 rule to
        ' hidItemSlno.
        target.CommandArgument = System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The delete button follows the edit button's pattern; only the command name, tooltip, image
    ''' and extra right margin differ. Both buttons in a row carry the same argument, so an
    ''' ItemCommand handler can tell them apart only by CommandName.
    ''' </summary>
    Private Function __BuildControl__control119() As System.Web.UI.WebControls.ImageButton
        Dim ctrl As New System.Web.UI.WebControls.ImageButton
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "margin-top: 3px; float: right; margin-right: 10px;" & vbCrLf & "                                                                    width: 17px; height: 17px;")
        ctrl.CommandName = "DeleteItem"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ToolTip = "Delete"
        ctrl.ImageUrl = "~/img/closeBtn.gif"
        ctrl.ID = "imgDel"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control119
        Return ctrl
    End Function

    Public Sub __DataBinding__control119(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton
        target = CType(sender, System.Web.UI.WebControls.ImageButton)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Same one-based number as the row's edit button: with three rows, the last delete button
        ' carries "3".
        target.CommandArgument = System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a server-side input of type button, hidden with display:none. A button of this type
    ''' does not submit the form by itself, and this method attaches no ServerClick handler.
    ''' </summary>
    Private Function __BuildControl__control120() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputButton
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnItemAddToItem"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden inputs are posted with the form, so values written by the binding handlers below
    ''' reach the server for each row after a postback. The repeater item is a naming container,
    ''' which keeps the repeated ID distinct per row and lets FindControl locate it within one item.
    ''' </summary>
    Private Function __BuildControl__control121() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidHeadTbslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control121
        Return ctrl
    End Function

    Public Sub __DataBinding__control121(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' DataItem("TB_SLNO") is late-bound, so the data item must expose a default indexer that
        ' takes a column name, as a DataRowView does. Convert.ToString turns DBNull or Nothing
        ' into an empty string, so a row with no TB_SLNO renders an empty value instead of
        ' failing.
        target.Value = System.Convert.ToString(Container.DataItem("TB_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control122() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidSrslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control122
        Return ctrl
    End Function

    Public Sub __DataBinding__control122(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Same conversion for SR_SLNO. An absent value becomes "", so server code reading
        ' HidSrslno after postback sees an empty string rather than a null.
        target.Value = System.Convert.ToString(Container.DataItem("SR_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control123() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSaved"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control123
        Return ctrl
    End Function

    Public Sub __DataBinding__control123(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The Saved value is copied as text, in whatever form Convert.ToString produces; a
        ' Boolean, for example, becomes "True" or "False". That text is what comes back on
        ' postback.
        target.Value = System.Convert.ToString(Container.DataItem("Saved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control124() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidRemoved"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control124
        Return ctrl
    End Function

    Public Sub __DataBinding__control124(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Copies Removed as text. Nothing in this handler hides or skips the row, so a row is
        ' rendered whatever this value holds.
        target.Value = System.Convert.ToString(Container.DataItem("Removed"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control125() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemSlno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control125
        Return ctrl
    End Function

    Public Sub __DataBinding__control125(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Unlike the other hidden fields, this value comes from the row's position, not from the
        ' data. If rows are reordered or one is dropped and the repeater is rebound, the same
        ' record can receive a different number.
        target.Value = System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Sub __BuildControl__control127(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' The header markup comes from the page's resource data, located by offset and length,
        ' rather than from a string in this method. It is a plain literal, so it is not data-bound
        ' and renders identically on every binding.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11494, 1603, True))

    End Sub

    ''' <summary>
    ''' A DataBoundLiteralControl with 3 static and 2 bound slots renders static 0, bound 0, static
    ''' 1, bound 1, static 2 in that order. Here that produces the opening of a table row, the row
    ''' number in the first cell, and the diagnosis name inside a div in the second cell. The second
    ''' cell is left open for the hidden field that follows.
    ''' </summary>
    Private Function __BuildControl__control129() As System.Web.UI.DataBoundLiteralControl
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(3, 2)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        <tr bgcolor=""#F7F7F7"">" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                <div>" & vbCrLf & "                                                                    ")
        ctrl.SetStaticString(2, vbCrLf & "                                                                </div>" & vbCrLf & "                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control129
        Return ctrl
    End Function

    Public Sub __DataBind__control129(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' The row number is ItemIndex + 1, so the second diagnosis shows "2". The DiagnosisName
        ' text is written into the markup as given.
        target.SetDataBoundString(0, System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("DiagnosisName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    Private Function __BuildControl__control130() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' Hidden copy of DiagnosisName, placed in the same cell as the visible name. The name
        ' inside the div is plain markup that does not post back, so this field is what carries
        ' the name to the server.
        ctrl.ID = "hiDiagName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control130
        Return ctrl
    End Function

    Public Sub __DataBinding__control130(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DiagnosisName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control131() As System.Web.UI.DataBoundLiteralControl
        ' Uses 2 static slots and 1 bound slot. Static 0 closes the name cell and opens the code
        ' cell, the bound DiagnosisCode follows, and static 1 is only whitespace. This leaves the
        ' code cell open for the two hidden fields added after it.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control131
        Return ctrl
    End Function

    Public Sub __DataBind__control131(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("DiagnosisCode"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    Private Function __BuildControl__control132() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDiagCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control132
        Return ctrl
    End Function

    Public Sub __DataBinding__control132(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Posted copy of the visible DiagnosisCode, needed for the same reason as hiDiagName: the
        ' visible code is markup only.
        target.Value = System.Convert.ToString(Container.DataItem("DiagnosisCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control133() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDiagVersion"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control133
        Return ctrl
    End Function

    Public Sub __DataBinding__control133(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' DiagnosisVersion has no visible counterpart in the row; this hidden field is its only
        ' carrier.
        target.Value = System.Convert.ToString(Container.DataItem("DiagnosisVersion"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' "1" and "2" are what SelectedValue returns for this list; the texts are shown to the user
    ''' only.
    ''' </summary>
    Private Function __BuildControl__control136() As System.Web.UI.WebControls.ListItem
        Dim ctrl As New System.Web.UI.WebControls.ListItem
        ctrl.Value = "1"
        ctrl.Text = "Principal"
        Return ctrl
    End Function

    Private Function __BuildControl__control137() As System.Web.UI.WebControls.ListItem
        Dim ctrl As New System.Web.UI.WebControls.ListItem
        ctrl.Value = "2"
        ' Only this item is preselected, so every row starts at Secondary. A DropDownList with
        ' more than one item marked Selected throws when it renders.
        ctrl.Selected = True
        ctrl.Text = "Secondary"
        Return ctrl
    End Function

    Private Sub __BuildControl__control135(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
        Dim item1 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control136()
        __ctrl.Add(item1)
        Dim item2 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control137()
        __ctrl.Add(item2)
    End Sub

    Private Function __BuildControl__control134() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmbDiagLevel"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 98%;")
        ' Browsers do not submit disabled select elements, so the user cannot change the level
        ' through the form. The selection the server sees after postback is whatever was set
        ' before rendering.
        ctrl.Enabled = False
        Me.__BuildControl__control135(ctrl.Items)
        Return ctrl
    End Function

    Private Function __BuildControl__control140() As System.Web.UI.WebControls.ListItem
        Dim ctrl As New System.Web.UI.WebControls.ListItem
        ctrl.Value = "1"
        ' No item in this list is marked Selected, so the DropDownList shows its first item,
        ' Provisional (value "1"), until code selects another.
        ctrl.Text = "Provisional"
        Return ctrl
    End Function

    Private Function __BuildControl__control141() As System.Web.UI.WebControls.ListItem
        Dim ctrl As New System.Web.UI.WebControls.ListItem
        ctrl.Value = "2"
        ctrl.Text = "Final"
        Return ctrl
    End Function

    Private Sub __BuildControl__control139(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
        Dim item1 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control140()
        __ctrl.Add(item1)
        Dim item2 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control141()
        __ctrl.Add(item2)
    End Sub

    Private Function __BuildControl__control138() As System.Web.UI.WebControls.DropDownList
        Dim ctrl As New System.Web.UI.WebControls.DropDownList
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cmbDiagType"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 98%;")
        ' Like cmbDiagLevel, this list is disabled and its selection is not bound to the row's
        ' data in this template. Each row therefore shows the default unless the selection is
        ' changed after binding.
        ctrl.Enabled = False
        Me.__BuildControl__control139(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds one diagnosis row each time the repeater instantiates its item template, so every
    ''' RepeaterItem gets its own copy of every control. The AddParsedSubObject calls are in HTML
    ''' order: number and name cell, name hidden field, code cell with its code and version hidden
    ''' fields, then the level and type cells. The literals open and close the cells, so reordering
    ''' these calls breaks the table structure.
    ''' </summary>
    Private Sub __BuildControl__control128(ByVal __ctrl As System.Web.UI.Control)
        Dim ctrl1 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control129()
        Dim ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl3 As System.Web.UI.DataBoundLiteralControl
        Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl6 As System.Web.UI.WebControls.DropDownList
        Dim ctrl7 As System.Web.UI.WebControls.DropDownList
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(ctrl1)
        ctrl2 = Me.__BuildControl__control130()
        __parser.AddParsedSubObject(ctrl2)
        ctrl3 = Me.__BuildControl__control131()
        __parser.AddParsedSubObject(ctrl3)
        ctrl4 = Me.__BuildControl__control132()
        __parser.AddParsedSubObject(ctrl4)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                                "))
        ctrl5 = Me.__BuildControl__control133()
        __parser.AddParsedSubObject(ctrl5)
        ' Closes the code cell and opens the level cell at 10% width. Each row has five cells in
        ' total, and the header's columns must match for the table to line up.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""width: 10%;"">" & vbCrLf & "                                                                "))
        ctrl6 = Me.__BuildControl__control134()
        __parser.AddParsedSubObject(ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""width: 10%;"">" & vbCrLf & "                                                                "))
        ctrl7 = Me.__BuildControl__control138()
        __parser.AddParsedSubObject(ctrl7)
        ' Closes the last cell and the row. The table stays open for the next row and is closed
        ' only by the footer template.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                    "))
    End Sub

    Private Sub __BuildControl__control142(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
        ' The footer only closes the table. The opening table tag must therefore be emitted before
        ' the first row, so header and footer have to be kept in step.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        </table>" & vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' The repeater renders the header, then one item-template instance per data row, then the
    ''' footer. Each CompiledTemplateBuilder wraps a build method so the repeater can call it for
    ''' every instance. With an empty data source, the header and footer still render, giving a
    ''' table with no data rows.
    ''' </summary>
    Private Function __BuildControl__control126() As System.Web.UI.WebControls.Repeater
        Dim ctrl As New System.Web.UI.WebControls.Repeater
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control127))
        ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control128))
        ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control142))
        ctrl.ID = "RptDiagnosis"
        Return ctrl
    End Function

    Private Sub __BuildControl__control144(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        ' Header for the equipment list, read from resource data by offset and length like the
        ' diagnosis header. It is static and not data-bound.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13097, 886, True))

    End Sub

    Private Function __BuildControl__control146() As System.Web.UI.DataBoundLiteralControl
        ' Uses the same 3-static, 2-bound layout as the diagnosis row: the row number goes in the
        ' first cell and the equipment name inside a div in the second.
        Dim ctrl As New System.Web.UI.DataBoundLiteralControl(3, 2)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                                        <tr bgcolor=""#F7F7F7"">" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                ")
        ctrl.SetStaticString(1, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                <div>" & vbCrLf & "                                                                    ")
        ctrl.SetStaticString(2, vbCrLf & "                                                                </div>" & vbCrLf & "                                                                ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control146
        Return ctrl
    End Function

    Public Sub __DataBind__control146(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' EQ_NAME appears twice per row: once as markup here and once as hdnEquipmentName's value.
        ' Only the hidden copy is posted back.
        target.SetDataBoundString(0, System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("EQ_NAME"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    Private Function __BuildControl__control147() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnEquipmentCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control147
        Return ctrl
    End Function

    Public Sub __DataBinding__control147(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' EQ_CODE has no visible cell; this hidden field is the only place the row's equipment
        ' code appears in the page.
        target.Value = System.Convert.ToString(Container.DataItem("EQ_CODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control148() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnEquipmentName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control148
        Return ctrl
    End Function

    Public Sub __DataBinding__control148(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' A DBNull or null EQ_NAME gives an empty string here and an empty cell in the markup
        ' written by __DataBind__control146.
        target.Value = System.Convert.ToString(Container.DataItem("EQ_NAME"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
