Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class theatre_theatrebookingbegning_aspx
    Inherits Global.Theatre_TheatreBookingBegning

    ''' <summary>
    ''' Item template for rptEquipment, run once per equipment row. It adds the literal from
    ''' control146 and then two hidden inputs, with whitespace literals between them. The last
    ''' literal closes the cell and the row, so the markup added before it must have opened both.
    ''' Sub-objects render in the order they are added, not the order they are built.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control145(ByVal __ctrl As Control)
        ' The literal is built before the parser is taken but added first, so it renders ahead of
        ' the hidden inputs that follow it in the same cell.
        Dim literal As DataBoundLiteralControl = __BuildControl__control146()
        Dim hidden1, hidden2 As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
        hidden1 = __BuildControl__control147()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden2 = __BuildControl__control148()
        parser.AddParsedSubObject(hidden2)
        ' The item ends by closing the cell and the row. A change to the markup that opens the row
        ' in this template must be matched here.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' Footer for rptEquipment. It writes only the closing table tag, so it must stay balanced with
    ''' the table opened in the header.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control149(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        </table>" & vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' Builds rptEquipment. Unlike rptBooking, the result is not stored in any page field, and one
    ''' instance is created inside each rptBooking item. Code that needs a given row's equipment
    ''' list has to reach it through that row's RepeaterItem.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control143() As Repeater
        Dim ctl As Repeater = New Repeater()
        ctl.TemplateControl = Me
        ctl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control144))
        ' CompiledTemplateBuilder calls the builder method each time the repeater instantiates a
        ' template, so every row gets fresh controls from control145.
        ctl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control145))
        ctl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control149))
        ' The same ID repeats in every booking row and stays unique only through the RepeaterItem
        ' naming container.
        ctl.ID = "rptEquipment"
        Return ctl
    End Function

    ''' <summary>
    ''' Item template for rptBooking, building the full entry form once per booking row. The Dim
    ''' lines only declare locals; the rendered order is the order of the AddParsedSubObject calls
    ''' below, which differs from the declaration order. Every declared local is filled and added
    ''' exactly once.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control65(ByVal __ctrl As Control)
        Dim text1 As HtmlInputText
        Dim check1, check2, check3 As HtmlInputCheckBox
        Dim text2, text3 As HtmlInputText
        Dim hidden1 As HtmlInputHidden
        Dim text4 As HtmlInputText
        Dim hidden2, hidden3, hidden4 As HtmlInputHidden
        Dim area1 As HtmlTextArea
        Dim hidden5, hidden6, hidden7, hidden8 As HtmlInputHidden
        Dim area2 As HtmlTextArea
        Dim text5, text6 As HtmlInputText
        Dim hidden9 As HtmlInputHidden
        Dim text7 As HtmlInputText
        Dim area3 As HtmlTextArea
        Dim hidden10 As HtmlInputHidden
        Dim image1, image2 As ImageButton
        Dim button1 As HtmlInputButton
        Dim hidden11, hidden12, hidden13, hidden14, hidden15 As HtmlInputHidden
        Dim repeater1, repeater2 As Repeater
        Dim hidden16, hidden17 As HtmlInputHidden
        Dim text8, text9 As HtmlInputText
        Dim hidden18 As HtmlInputHidden
        Dim select1 As HtmlSelect
        Dim parser As IParserAccessor = __ctrl
        ' Resource pieces run end to end: this one covers 13983 to 14974, and each later offset
        ' equals the previous offset plus its length, up to 21262 + 712 = 21974. Editing the page
        ' markup means shifting all of these offsets together.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13983, 991, True))
        text1 = __BuildControl__control66()
        parser.AddParsedSubObject(text1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                             "))
        area1 = __BuildControl__control67()
        parser.AddParsedSubObject(area1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden10 = __BuildControl__control69()
        parser.AddParsedSubObject(hidden10)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden16 = __BuildControl__control70()
        parser.AddParsedSubObject(hidden16)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden17 = __BuildControl__control71()
        parser.AddParsedSubObject(hidden17)
        ' 13983 + 991 = 14974, so this piece continues the markup exactly where the first one
        ' stopped.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14974, 503, True))
        text8 = __BuildControl__control72()
        parser.AddParsedSubObject(text8)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15477, 746, True))
        text9 = __BuildControl__control73()
        parser.AddParsedSubObject(text9)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16223, 539, True))
        hidden18 = __BuildControl__control74()
        parser.AddParsedSubObject(hidden18)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        select1 = __BuildControl__control75()
        parser.AddParsedSubObject(select1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        check1 = __BuildControl__control96()
        parser.AddParsedSubObject(check1)
        ' The label text follows its checkbox in static markup. Its for attribute is a fixed
        ' string, so it is not rewritten with the row's naming-container prefix.
        parser.AddParsedSubObject(New LiteralControl("<label for=""ChkEmergency""" & vbCrLf & "                                                                    style=""margin-left: 5px; font-weight: bold;"">Emergency</label>" & vbCrLf & "                                                            "))
        check2 = __BuildControl__control97()
        parser.AddParsedSubObject(check2)
        parser.AddParsedSubObject(New LiteralControl("<label" & vbCrLf & "                                                                    for=""chkReschedule"" style=""margin-left: 5px; font-weight: bold;"">Reschedule</label>" & vbCrLf & "                                                            "))
        check3 = __BuildControl__control98()
        parser.AddParsedSubObject(check3)
        ' 16223 + 539 = 16762, continuing the chain after the three checkboxes.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16762, 776, True))
        text2 = __BuildControl__control99()
        parser.AddParsedSubObject(text2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17538, 589, True))
        text3 = __BuildControl__control100()
        parser.AddParsedSubObject(text3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden1 = __BuildControl__control101()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18127, 466, True))
        text4 = __BuildControl__control102()
        parser.AddParsedSubObject(text4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden2 = __BuildControl__control103()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden3 = __BuildControl__control104()
        parser.AddParsedSubObject(hidden3)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden4 = __BuildControl__control105()
        parser.AddParsedSubObject(hidden4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden5 = __BuildControl__control106()
        parser.AddParsedSubObject(hidden5)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden6 = __BuildControl__control107()
        parser.AddParsedSubObject(hidden6)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden7 = __BuildControl__control108()
        parser.AddParsedSubObject(hidden7)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden8 = __BuildControl__control109()
        parser.AddParsedSubObject(hidden8)
        ' 18127 + 466 = 18593. The six hidden inputs between these pieces render with only
        ' whitespace literals between them.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18593, 595, True))
        area2 = __BuildControl__control110()
        parser.AddParsedSubObject(area2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19188, 391, True))
        text5 = __BuildControl__control112()
        parser.AddParsedSubObject(text5)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19579, 707, True))
        text6 = __BuildControl__control113()
        parser.AddParsedSubObject(text6)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        hidden9 = __BuildControl__control114()
        parser.AddParsedSubObject(hidden9)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20286, 496, True))
        text7 = __BuildControl__control115()
        parser.AddParsedSubObject(text7)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        area3 = __BuildControl__control116()
        parser.AddParsedSubObject(area3)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20782, 480, True))
        image1 = __BuildControl__control118()
        parser.AddParsedSubObject(image1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        image2 = __BuildControl__control119()
        parser.AddParsedSubObject(image2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        button1 = __BuildControl__control120()
        parser.AddParsedSubObject(button1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden11 = __BuildControl__control121()
        parser.AddParsedSubObject(hidden11)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden12 = __BuildControl__control122()
        parser.AddParsedSubObject(hidden12)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden13 = __BuildControl__control123()
        parser.AddParsedSubObject(hidden13)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden14 = __BuildControl__control124()
        parser.AddParsedSubObject(hidden14)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden15 = __BuildControl__control125()
        parser.AddParsedSubObject(hidden15)
        ' 20782 + 480 = 21262. This is the last resource piece of the item, and it runs to 21974
        ' just before the first nested repeater.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21262, 712, True))
        ' The two nested repeaters belong to this booking row, so each row carries its own
        ' instances and its own naming scope.
        repeater1 = __BuildControl__control126()
        parser.AddParsedSubObject(repeater1)
        ' The literal closes the preceding div and opens divEquipment with display: none. The
        ' equipment list therefore starts hidden in every booking row, but its inputs still render
        ' and post.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & "                                            <div id=""divEquipment"" style=""display: none;"">" & vbCrLf & "                                                "))
        repeater2 = __BuildControl__control143()
        parser.AddParsedSubObject(repeater2)
        ' The closing div, cell and row end the item's markup, which the resource pieces above
        ' must have opened.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Footer for rptBooking. Its closing table tag must match the table opened by the header from
    ''' control4.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control150(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </table>" & vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' Builds rptBooking and stores it in the page field rptBooking before setting any property.
    ''' Page code can then reach the repeater directly, unlike the nested repeaters.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrptBooking() As Repeater
        Dim ctl As Repeater = New Repeater()
        rptBooking = ctl
        ctl.TemplateControl = Me
        ctl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
        ' control65 builds the whole per-booking form, so every bound row repeats all of those
        ' inputs.
        ctl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control65))
        ctl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control150))
        ctl.ID = "rptBooking"
        Return ctl
    End Function

    ''' <summary>
    ''' Page-level hidden input kept in the field hdnMode. It is created once per page, not per row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnMode() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        hdnMode = ctl
        ctl.TemplateControl = Me
        ctl.ID = "hdnMode"
        ' The type attribute is copied into the attribute bag as written in the markup.
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctl
    End Function

    ''' <summary>
    ''' Page-level hidden input kept in the field hidSlno, created once per page like hdnMode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidSlno() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        hidSlno = ctl
        ctl.TemplateControl = Me
        ctl.ID = "hidSlno"
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctl
    End Function

    ''' <summary>
    ''' This template writes a single resource piece of 2086 characters. It starts at 21974, which
    ''' is exactly where the booking item's last piece ends (21262 + 712).
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control151(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21974, 2086, True))
    End Sub

    ''' <summary>
    ''' Nine static strings and eight bound strings render interleaved as static 0, bound 0, static
    ''' 1, and so on, ending with static 8. Each bound value therefore lands in its own cell. The
    ''' last static string opens a ninth cell holding the btnCloseSurgery div, where the image
    ''' buttons that follow are placed.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control153() As DataBoundLiteralControl
        Dim ctl As DataBoundLiteralControl = New DataBoundLiteralControl(9, 8)
        ctl.TemplateControl = Me
        ctl.SetStaticString(0, vbCrLf & "                            <tr>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(1, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(2, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ' Unlike the others, this static string begins with spaces rather than a line break.
        ' Browsers ignore the whitespace, so the rendered table is unchanged.
        ctl.SetStaticString(3, "                                  " & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(4, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(5, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(6, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(7, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    ")
        ctl.SetStaticString(8, vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    <div id=""btnCloseSurgery"">" & vbCrLf & "                                        ")
        ' Without a DataBind reaching this control, all eight bound strings stay empty and only
        ' the cell markup renders.
        AddHandler ctl.DataBinding, AddressOf __DataBind__control153
        Return ctl
    End Function

    ''' <summary>
    ''' Fills the eight bound strings from the row's data item. The cast throws unless the binding
    ''' container is a RepeaterItem, and each lookup is late-bound by column name, so a missing
    ''' column fails at bind time. ItemIndex 0 shows 1 and ItemIndex 4 shows 5.
    ''' </summary>
    Public Sub __DataBind__control153(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' The key must match the data source column exactly as spelled here.
        target.SetDataBoundString(1, Convert.ToString(container.DataItem("SugeryName"), CultureInfo.CurrentCulture))
        ' Only the exact value "Y" shows Yes. A value of "y", "N" or DBNull (whose ToString is
        ' empty) shows No.
        target.SetDataBoundString(2, Convert.ToString(IIf(container.DataItem("PrimarySurgery").ToString() = "Y", "Yes", "No"), CultureInfo.CurrentCulture))
        ' Convert.ToString with the current culture formats a date or time value in the server
        ' culture's default format, not a fixed pattern.
        target.SetDataBoundString(3, Convert.ToString(container.DataItem("ScheStrTime"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(4, Convert.ToString(container.DataItem("ScheEndTime"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(5, Convert.ToString(container.DataItem("Duration"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(6, Convert.ToString(container.DataItem("Priority"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(7, Convert.ToString(container.DataItem("Anc_Desc"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Delete button for a row. The inline display: none hides it in the browser even when Visible
    ''' is True, and DeleteItem bubbles to the containing repeater's ItemCommand event.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control154() As ImageButton
        Dim ctl As ImageButton = New ImageButton()
        ctl.TemplateControl = Me
        ' The skin is applied before the explicit properties below, so those values override the
        ' skin.
        ctl.ApplyStyleSheetSkin(Me)
        CType(ctl, IAttributeAccessor).SetAttribute("Style", "margin-top: 1px; float: right;display:none; ")
        ctl.CommandName = "DeleteItem"
        CType(ctl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctl.ToolTip = "Delete"
        ctl.ImageUrl = "~/img/closeBtn.gif"
        ctl.ID = "imgDel"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control154
        Return ctl
    End Function

    ''' <summary>
    ''' Sets the delete argument and visibility per row. Visible is True only when TBC_STATUS is
    ''' "BKD" or empty, and DBNull counts as empty because its ToString is empty. Any other status
    ''' leaves the button out of the rendered page entirely, so its command cannot be posted.
    ''' </summary>
    Public Sub __DataBinding__control154(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As ImageButton = CType(sender, ImageButton)
        container = CType(target.BindingContainer, RepeaterItem)
        ' The argument is the 1-based row position, the same number shown in the first cell. A
        ' handler must subtract 1 to get the item index; for example, argument 3 is ItemIndex 2.
        target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        ' Or evaluates both comparisons. IIf returns the strings "true" or "false", which CBool
        ' converts to the matching Boolean.
        target.Visible = CBool(IIf(container.DataItem("TBC_STATUS").ToString() = "BKD" Or container.DataItem("TBC_STATUS").ToString() = "", "true", "false"))
    End Sub

    ''' <summary>
    ''' Edit button for a row. No Visible binding is attached, so it renders for every status. Its
    ''' EditItem command bubbles to ItemCommand like DeleteItem.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control155() As ImageButton
        Dim ctl As ImageButton = New ImageButton()
        ctl.TemplateControl = Me
        ctl.ApplyStyleSheetSkin(Me)
        CType(ctl, IAttributeAccessor).SetAttribute("Style", "margin-top: 1px; float: right; margin-right: 5px;" & vbCrLf & "                                            width: 14px;")
        ctl.CommandName = "EditItem"
        CType(ctl, IAttributeAccessor).SetAttribute("class", "NewButton clsEditSurgery")
        ctl.ImageUrl = "~/img/Edit.png"
        ctl.ID = "imgEdit"
        ctl.ToolTip = "Edit"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control155
        Return ctl
    End Function

    ''' <summary>
    ''' Uses the same 1-based position as the delete button, so both commands identify a row the
    ''' same way.
    ''' </summary>
    Public Sub __DataBinding__control155(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As ImageButton = CType(sender, ImageButton)
        container = CType(target.BindingContainer, RepeaterItem)
        target.CommandArgument = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Button with no server-side handler attached here. Its inline display: none keeps it in the
    ''' markup but out of view.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control156() As HtmlInputButton
        Dim ctl As HtmlInputButton = New HtmlInputButton()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "button")
        ctl.ID = "btnItemAddToItem"
        CType(ctl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctl
    End Function

    ''' <summary>
    ''' Per-row hidden input carrying TB_SLNO. Because its ID sits inside each RepeaterItem, the
    ''' same ID can appear on every row without clashing.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control157() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "hidHeadTbslno"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control157
        Return ctl
    End Function

    ''' <summary>
    ''' The value is written only during binding. On a postback without rebinding, the posted field
    ''' value and view state supply it again.
    ''' </summary>
    Public Sub __DataBinding__control157(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("TB_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control158() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "HidSrslno"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control158
        Return ctl
    End Function

    ''' <summary>
    ''' Copies SR_SLNO into the row's hidden input. DBNull becomes an empty value.
    ''' </summary>
    Public Sub __DataBinding__control158(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("SR_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control159() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "hidSaved"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control159
        Return ctl
    End Function

    ''' <summary>
    ''' Copies the Saved column as text, whatever type the data source gives it.
    ''' </summary>
    Public Sub __DataBinding__control159(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("Saved"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control160() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "hidRemoved"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control160
        Return ctl
    End Function

    ''' <summary>
    ''' Copies the Removed column as text, so the row's state posts back with the form.
    ''' </summary>
    Public Sub __DataBinding__control160(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("Removed"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control161() As HtmlInputHidden
        Dim ctl As HtmlInputHidden = New HtmlInputHidden()
        ctl.TemplateControl = Me
        CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctl.ID = "hidItemSlno"
        AddHandler ctl.DataBinding, AddressOf __DataBinding__control161
        Return ctl
    End Function

    ''' <summary>
    ''' The value is the 1-based row position, not a stored column. After a rebind the numbers
    ''' shift: removing the second of three rows makes the former third row carry 2.
    ''' </summary>
    Public Sub __DataBinding__control161(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
    End Sub
End Class
End Namespace
