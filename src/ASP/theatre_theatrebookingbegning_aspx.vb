' Builds the server control tree and the rendered output of a theatre booking page, and feeds a
' surgery list repeater row by row. `FrameworkInitialize` points the page at its string resource,
' then `__BuildControlTree` builds a single form holding a `ScriptManager`, an `UpdateProgress`,
' the `updMessage` update panel and hidden overlay divs. The panel's content template lays out the
' booking controls and the `rptSurgeryList` repeater, whose item template emits hidden inputs, a
' data-bound literal and a checkbox for each row. A custom render delegate writes the page's
' static markup and script around encoded request values, then renders the form last.
Namespace ASP
    Partial Public Class theatre_theatrebookingbegning_aspx
        Inherits Global.Theatre_TheatreBookingBegning

        ''' <summary>
        ''' Runs when a row's data-bound literal binds and fills its four text slots (0 to 3) from
        ''' the current row's fields. The cast fails with an exception if the sender is not a
        ''' `DataBoundLiteralControl` or its binding container is not a `RepeaterItem`, so this
        ''' handler only fits literals placed inside a repeater's item template.
        ''' </summary>
        Public Sub __DataBind__control180(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            ' `CDate` throws on a null database value, so `RQ_DATE` must hold a date for every
            ' row. The format is day-first with a 12-hour clock and the invariant culture, so a
            ' time of 14:07:09 prints as 02:07:09 PM no matter which culture the request uses.
            target.SetDataBoundString(0, System.Convert.ToString(CDate(Container.DataItem("RQ_DATE")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture))
            ' Shows `SRC_DESC` when it has text and falls back to `SurgeryFreeText` when it is
            ' empty. `IIf` evaluates both branches every time, so both columns are always read. A
            ' null database value in `SRC_DESC` converts to an empty string and also takes the
            ' fallback.
            target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("SRC_DESC").ToString() = "", Container.DataItem("SurgeryFreeText").ToString(), Container.DataItem("SRC_DESC").ToString()), System.Globalization.CultureInfo.CurrentCulture))
            ' `RQ_SURDATE` goes through the same day-first, invariant-culture format as `RQ_DATE`,
            ' and it has the same need for a non-null date.
            target.SetDataBoundString(2, System.Convert.ToString(CDate(Container.DataItem("RQ_SURDATE")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture))
            ' `DOC_NAME` is passed straight to `Convert.ToString`, so a null database value gives
            ' an empty string rather than an error.
            target.SetDataBoundString(3, System.Convert.ToString(Container.DataItem("DOC_NAME"), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Creates the per-row `chkAddSurgery` checkbox, which starts out checked. No page field is
        ''' assigned because each repeater row gets its own instance. Each copy can only be reached
        ''' through its `RepeaterItem`, whose naming container keeps the rendered IDs distinct.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control181() As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "chkAddSurgery"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        ''' <summary>
        ''' Item template of `rptSurgeryList`. The repeater runs it once per data item to fill a
        ''' fresh `RepeaterItem`. Children are added in render order: a leading data-bound literal,
        ''' fourteen hidden inputs separated by whitespace literals, a second data-bound literal,
        ''' the checkbox, and then the markup that closes the cell and row. Reordering these calls
        ''' reorders the row's HTML.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control164(ByVal __ctrl As System.Web.UI.Control)
            Dim ctrl1 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control165()
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(ctrl1)
            Dim ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control166()
            parser.AddParsedSubObject(ctrl2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control167()
            parser.AddParsedSubObject(ctrl3)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control168()
            parser.AddParsedSubObject(ctrl4)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control169()
            parser.AddParsedSubObject(ctrl5)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control170()
            parser.AddParsedSubObject(ctrl6)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control171()
            parser.AddParsedSubObject(ctrl7)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control172()
            parser.AddParsedSubObject(ctrl8)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control173()
            parser.AddParsedSubObject(ctrl9)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control174()
            parser.AddParsedSubObject(ctrl10)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control175()
            parser.AddParsedSubObject(ctrl11)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control176()
            parser.AddParsedSubObject(ctrl12)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl13 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control177()
            parser.AddParsedSubObject(ctrl13)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl14 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control178()
            parser.AddParsedSubObject(ctrl14)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl15 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control179()
            parser.AddParsedSubObject(ctrl15)
            ' This literal's binding fills the date, description and doctor slots. It sits between
            ' the hidden inputs and the checkbox, so those values appear in the row's visible cell
            ' text.
            Dim ctrl16 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control180()
            parser.AddParsedSubObject(ctrl16)
            Dim ctrl17 As System.Web.UI.HtmlControls.HtmlInputCheckBox = Me.__BuildControl__control181()
            parser.AddParsedSubObject(ctrl17)
            ' Closing `</td>` and `</tr>` end each row. The footer template relies on every item
            ' leaving the table markup balanced this way.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' Footer template: it emits the closing `&lt;/table&gt;` once, after all item rows have
        ''' been instantiated.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control182(ByVal __ctrl As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' Builds the surgery list repeater. The header, item and footer templates are stored as
        ''' builders and are only instantiated when the repeater is data-bound, so no rows exist
        ''' until code binds a data source to `rptSurgeryList`.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlrptSurgeryList() As System.Web.UI.WebControls.Repeater
            Dim __ctrl As System.Web.UI.WebControls.Repeater
            __ctrl = New System.Web.UI.WebControls.Repeater()
            ' The page field is set here so that page code can bind this repeater by name once the
            ' tree is built.
            Me.rptSurgeryList = __ctrl
            __ctrl.TemplateControl = Me
            ' Each `CompiledTemplateBuilder` wraps a build method as an `ITemplate`. When the
            ' template is instantiated, the delegate receives the container control, for example
            ' the `RepeaterItem`.
            __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control163))
            __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control164))
            __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control182))
            __ctrl.ID = "rptSurgeryList"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the OK button for the surgery list panel, assigns it to `btnOk`, and sets its
        ''' width, label and CSS class as plain attributes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlbtnOk() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnOk = __ctrl
            __ctrl.TemplateControl = Me
            ' With type `button` rather than `submit`, clicking it does not post the form by
            ' itself, so any action comes from script attached on the client.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnOk"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 14%;")
            __ctrl.Value = "OK"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Content template of `updMessage`, which lays out the main booking area in document
        ''' order. Fixed markup is interleaved with resource-based literals and with server controls
        ''' such as patient, doctor and theatre fields, hidden inputs that post back with the form,
        ''' the `rptBooking` and `rptBookingDetHead` repeaters, action buttons and the hidden
        ''' `DivListSurgeryDetails` block. Because this is a template, the controls are created when
        ''' the panel instantiates it rather than directly under the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "         "))
            Dim ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidSelDate()
            parser.AddParsedSubObject(ctrl1)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <div id=""SummaryDiv"" style=""width: 100% !important; padding: 3px; margin-top: 36px;" & vbCrLf & "                height: 536px; border: 1px solid lightgray; box-sizing: border-box;"">" & vbCrLf & "                " & vbCrLf & "                "))
            Dim ctrl2 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivTitle()
            parser.AddParsedSubObject(ctrl2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            Dim ctrl3 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivRightCloseButton11()
            parser.AddParsedSubObject(ctrl3)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlHidBlockDays()
            parser.AddParsedSubObject(ctrl4)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhdnAntoCoag()
            parser.AddParsedSubObject(ctrl5)
            ' Resource-based literals pull long runs of static markup from the page's string
            ' resource. They only work after `SetStringResourcePointer` has run in
            ' `FrameworkInitialize`.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25210, 738, True))
            Dim ctrl6 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivPtNo()
            parser.AddParsedSubObject(ctrl6)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControltxtPatid()
            parser.AddParsedSubObject(ctrl7)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl8 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnSearch()
            parser.AddParsedSubObject(ctrl8)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(25948, 348, True))
            Dim ctrl9 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivPtName()
            parser.AddParsedSubObject(ctrl9)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26296, 323, True))
            Dim ctrl10 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivAgeGender()
            parser.AddParsedSubObject(ctrl10)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26619, 347, True))
            Dim ctrl11 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivBed()
            parser.AddParsedSubObject(ctrl11)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td rowspan=""2"" style=""width: 135px;"">" & vbCrLf & "                                    "))
            Dim ctrl12 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivPrevSurgery()
            parser.AddParsedSubObject(ctrl12)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26966, 408, True))
            Dim ctrl13 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivIpNo()
            parser.AddParsedSubObject(ctrl13)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27374, 342, True))
            Dim ctrl14 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivAddress()
            parser.AddParsedSubObject(ctrl14)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27716, 319, True))
            Dim ctrl15 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControltxtBookDoctor()
            parser.AddParsedSubObject(ctrl15)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl16 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivDoctor()
            parser.AddParsedSubObject(ctrl16)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28035, 354, True))
            Dim ctrl17 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivRoomtype()
            parser.AddParsedSubObject(ctrl17)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Dim ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidDocode()
            parser.AddParsedSubObject(ctrl18)
            ' This literal closes the patient table and its wrapper div, so the theatre and table
            ' inputs that follow sit outside that table.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td rowspan=""2"">" & vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            Dim ctrl19 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlHidVisitKey()
            parser.AddParsedSubObject(ctrl19)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    "))
            Dim ctrl20 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlHidUniqVisitNo()
            parser.AddParsedSubObject(ctrl20)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28389, 591, True))
            Dim ctrl21 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControltxtTheatre()
            parser.AddParsedSubObject(ctrl21)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            Dim ctrl22 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidTheatreCode()
            parser.AddParsedSubObject(ctrl22)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <label>" & vbCrLf & "                                Table</label>" & vbCrLf & "                            "))
            Dim ctrl23 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControltxtThTable()
            parser.AddParsedSubObject(ctrl23)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            Dim ctrl24 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidThTable()
            parser.AddParsedSubObject(ctrl24)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <h1>" & vbCrLf & "                        </h1>" & vbCrLf & "                        "))
            Dim ctrl25 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidsrcslno()
            parser.AddParsedSubObject(ctrl25)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <div style=""height: 90%; overflow: auto; margin-top: -15px; width: 100%; box-sizing: border-box;""" & vbCrLf & "                            id=""divInnerDiv"">" & vbCrLf & "                            "))
            ' `rptBooking` sits inside the scrollable `divInnerDiv`, and its `ItemCommand` is one
            ' of the update panel's async triggers.
            Dim ctrl26 As System.Web.UI.WebControls.Repeater = Me.__BuildControlrptBooking()
            parser.AddParsedSubObject(ctrl26)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                </div>" & vbCrLf & "                "))
            Dim ctrl27 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhdnMode()
            parser.AddParsedSubObject(ctrl27)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            Dim ctrl28 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControlhidSlno()
            parser.AddParsedSubObject(ctrl28)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <div id=""divSurgeryDet"" style=""width: 100%; box-sizing: border-box; padding: 2px;" & vbCrLf & "                    color: Black; height: 18%;"">" & vbCrLf & "                    "))
            ' `rptBookingDetHead` is placed in `divSurgeryDet`. Its `ItemCommand` also triggers a
            ' partial refresh of `updMessage`.
            Dim ctrl29 As System.Web.UI.WebControls.Repeater = Me.__BuildControlrptBookingDetHead()
            parser.AddParsedSubObject(ctrl29)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div style=""width: 100%; margin-bottom: 17%;"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
            Dim ctrl30 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlBtnGetFactor()
            parser.AddParsedSubObject(ctrl30)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28980, 324, True))
            Dim ctrl31 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnSave()
            parser.AddParsedSubObject(ctrl31)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Dim ctrl32 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnclose()
            parser.AddParsedSubObject(ctrl32)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            Dim ctrl33 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnCopyNew()
            parser.AddParsedSubObject(ctrl33)
            ' `DivListSurgeryDetails` starts with `display: none`, so the surgery list repeater
            ' and OK button are present in the page but hidden until something changes their
            ' display.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "            <div id=""DivListSurgeryDetails"" style=""display: none;"">" & vbCrLf & "                <div>" & vbCrLf & "                    "))
            Dim ctrl34 As System.Web.UI.WebControls.Repeater = Me.__BuildControlrptSurgeryList()
            parser.AddParsedSubObject(ctrl34)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29304, 263, True))
            Dim ctrl35 As System.Web.UI.HtmlControls.HtmlInputButton = Me.__BuildControlbtnOk()
            parser.AddParsedSubObject(ctrl35)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & "            " & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' Registers `rptBookingDetHead`'s `ItemCommand` as an async postback trigger, so commands
        ''' raised from its rows refresh the panel through a partial postback.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control184() As System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger
            __ctrl = New System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "rptBookingDetHead"
            ' `EventName` must name an event the target control exposes. `ItemCommand` is the
            ' repeater event raised when a button inside an item is clicked.
            __ctrl.EventName = "ItemCommand"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control185() As System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As System.Web.UI.AsyncPostBackTrigger
            __ctrl = New System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "rptBooking"
            __ctrl.EventName = "ItemCommand"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Adds both repeater triggers to the panel's trigger collection, detail header first and
        ''' then booking. The target controls are looked up by ID when the panel resolves its
        ''' triggers.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control183(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
            Dim trigger1 As System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control184()
            __ctrl.Add(trigger1)
            Dim trigger2 As System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control185()
            __ctrl.Add(trigger2)
        End Sub

        ''' <summary>
        ''' Builds the `updMessage` update panel that wraps the whole booking layout, so partial
        ''' postbacks replace everything in the content template at once.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlupdMessage() As System.Web.UI.UpdatePanel
            Dim __ctrl As System.Web.UI.UpdatePanel
            __ctrl = New System.Web.UI.UpdatePanel()
            Me.updMessage = __ctrl
            ' The panel instantiates its content template itself, so the controls from
            ' `__BuildControl__control3` become its children rather than the form's.
            __ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "updMessage"
            ' Triggers are added to the panel's own `Triggers` collection after the ID is set.
            Me.__BuildControl__control183(__ctrl.Triggers)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the hidden `divMajorTemplates` overlay with a fixed Template Selection heading.
        ''' It is absolutely positioned at 40% width and scrolls vertically when its content grows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControldivMajorTemplates() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divMajorTemplates = __ctrl
            __ctrl.ID = "divMajorTemplates"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            ' z-index 102 stacks this panel above page content along with DivDiagnosisTemp.
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: absolute;" & vbCrLf & "        width: 40%; display: none; overflow-y: auto;z-index: 102;")
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <h4 style='margin-top: 8px;'>" & vbCrLf & "            Template Selection</h4>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds a second overlay like `divMajorTemplates`, with the same heading and stacking.
        ''' Unlike that overlay, it is pinned 200px from the top and has no vertical scrolling.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlDivDiagnosisTemp() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivDiagnosisTemp = __ctrl
            __ctrl.ID = "DivDiagnosisTemp"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: absolute;top:200px;" & vbCrLf & "        width: 40%; display: none;z-index: 102;")
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <h4 style='margin-top: 8px;'>" & vbCrLf & "            Template Selection</h4>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' An empty server-side div assigned to `divAlert`. It holds only whitespace, so anything
        ''' it shows must be added to it later.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControldivAlert() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divAlert = __ctrl
            __ctrl.ID = "divAlert"
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the page's only form, `DischargeRequest`, and fills it in order: `ScriptManager`,
        ''' `UpdateProgress`, the `updMessage` panel, the two template overlays, two hidden iframes
        ''' and `divAlert`.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlDischargeRequest() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm
            __ctrl = New System.Web.UI.HtmlControls.HtmlForm()
            Me.DischargeRequest = __ctrl
            __ctrl.ID = "DischargeRequest"
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            ' The `ScriptManager` is added before the `UpdateProgress` and the `UpdatePanel`,
            ' because those controls need a `ScriptManager` earlier on the page.
            Dim ctrl1 As System.Web.UI.ScriptManager = Me.__BuildControlscript1()
            parser.AddParsedSubObject(ctrl1)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim ctrl2 As System.Web.UI.UpdateProgress = Me.__BuildControlUpdateProgress1()
            parser.AddParsedSubObject(ctrl2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    "))
            Dim ctrl3 As System.Web.UI.UpdatePanel = Me.__BuildControlupdMessage()
            parser.AddParsedSubObject(ctrl3)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <!--SummaryDiv""-->" & vbCrLf & "    "))
            Dim ctrl4 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivMajorTemplates()
            parser.AddParsedSubObject(ctrl4)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Dim ctrl5 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlDivDiagnosisTemp()
            parser.AddParsedSubObject(ctrl5)
            ' `DiagFrame` and `frmPrevSurgery` are plain HTML iframes inside a literal. They have
            ' no server-side fields and start hidden.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <iframe id=""DiagFrame"" style=""width: 700px; height: 400px; display: none;""></iframe>" & vbCrLf & "            <iframe id=""frmPrevSurgery"" style=""width: 100%; display: none""></iframe>" & vbCrLf & "    "))
            Dim ctrl6 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControldivAlert()
            parser.AddParsedSubObject(ctrl6)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the page's child list. The form is the only child added, which lets the render
        ''' delegate reach it as `Controls(0)`. Installing the render delegate replaces the default
        ''' child rendering with `__Render__control1`.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControlTree(ByVal __ctrl As theatre_theatrebookingbegning_aspx)
            ' Culture is initialised before any control is built, so culture-dependent work during
            ' tree construction sees the request's culture.
            Me.InitializeCulture()
            Dim form As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlDischargeRequest()
            Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            parser.AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the full page output: static markup and script blocks from the string resource,
        ''' interleaved with request values and a server timestamp, then the form, then the closing
        ''' body and html tags. The resource segments and the writes between them must stay in this
        ''' order, because each request value lands inside a script fragment that the preceding and
        ''' following segments open and close.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            Me.WriteUTF8ResourceString(__w, 29567, 1553, True)
            ' `Request(...)` searches the query string, form, cookies and server variables.
            ' `JavaScriptStringEncode` escapes quotes, backslashes and control characters and
            ' returns an empty string for a missing value. For example, with `Cmodule=WE` the
            ' script compares `'WE' == "WE"`, hides `DivHead` and `btnclose`, and gives
            ' `divSurgeryDet` a height of 35%. With no `Cmodule` it compares `''` and skips that
            ' branch.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
            __w.Write("' == ""WE"" || '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Cmodule")))
            __w.Write("' == ""WI"") {" & vbCrLf & "                $('#DivHead').hide();" & vbCrLf & "                $('.DivHead').css(""margin-top"", ""34px"");" & vbCrLf & "                $('#divSurgeryDet').css(""height"", ""35%"");" & vbCrLf & "                $(""#btnclose"").hide();" & vbCrLf & "            }" & vbCrLf & "            if ('")
            ' `Frmpage` is compared against `PendSurReq` and a second value whose comparison
            ' continues in the next resource segment, so these two writes and that segment form
            ' one script condition.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Frmpage")))
            __w.Write("' == ""PendSurReq"" || '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Frmpage")))
            Me.WriteUTF8ResourceString(__w, 31120, 904, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Page")))
            Me.WriteUTF8ResourceString(__w, 32024, 7657, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 39681, 422, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 40103, 12449, True)
            ' `AllowbackTime` and `DoCode` are each written several times into different places in
            ' the script, each time encoded the same way.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("AllowbackTime")))
            Me.WriteUTF8ResourceString(__w, 52552, 586, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 53138, 4938, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("AllowbackTime")))
            Me.WriteUTF8ResourceString(__w, 58076, 2163, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("AllowbackTime")))
            Me.WriteUTF8ResourceString(__w, 60239, 1759, True)
            ' The server's local time is embedded month-first with a 12-hour clock. No format
            ' provider is passed, so the date separator and AM/PM designator come from the current
            ' culture.
            __w.Write(System.DateTime.Now.ToString("MM/dd/yyyy hh:mm:ss tt"))
            Me.WriteUTF8ResourceString(__w, 61998, 19417, True)
            ' The form is rendered after all the static markup and script, so it appears near the
            ' end of the body.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Page setup runs in a fixed order: base initialisation, then the resource pointer, then
        ''' the control tree, then file dependencies, and finally input validation. The pointer must
        ''' come before the tree, because building the tree creates resource-based literals.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Registers the shared string resource from offset 0.
            ' `CreateResourceBasedLiteralControl` and `WriteUTF8ResourceString` read their markup
            ' from this resource.
            Me.SetStringResourcePointer(theatre_theatrebookingbegning_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(theatre_theatrebookingbegning_aspx.__fileDependencies)
            ' `ValidateInput` switches on request validation, so later reads of the form, query
            ' string and cookies are checked as they are accessed, including the `Request(...)`
            ' reads made during rendering.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant for this page type. It does not vary per instance or per
        ''' request.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 89709621
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace

Namespace __ASP
    ''' <summary>
    ''' Factory holding a single shared method that creates the page.
    ''' </summary>
    Friend Class FastObjectFactory_app_web_theatrebookingbegning_aspx_baf75564

        ''' <summary>
        ''' The private constructor means the class cannot be instantiated, so callers can only use
        ''' the shared `Create` method.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Each call constructs a new page instance and returns it typed as `Object`, so the caller
        ''' must cast it to use page members.
        ''' </summary>
        Public Shared Function Create_ASP_theatre_theatrebookingbegning_aspx() As Object
            Dim o As Object
            o = New ASP.theatre_theatrebookingbegning_aspx
            Return o
        End Function
    End Class
End Namespace
