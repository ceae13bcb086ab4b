' Builds the control tree and the surrounding markup for a vitals page. The tree is a form holding
' a script manager, a progress message and an update panel. Inside the panel, two repeaters each
' put an entry row in their header, one table row per recorded reading in their items, and closing
' table tags in their footer. Each item binds its reading's columns into display literals, hidden
' fields and an edit button whose command argument identifies the row. FrameworkInitialize must
' point the page at its string resource before the tree is built, because every resource literal
' and the render delegate read slices of it by offset and length. Rendering is handed to a
' delegate that writes resource text around a few request and session values, then renders the
' form.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class over NS_Vitals. The builders store the named controls into inherited fields such
    ''' as ScriptManager1, rptVitals1, rptVitals2 and btSave, which is how code in the base class
    ''' reaches them. IRequiresSessionState gives the request read-write session access, which the
    ''' render step needs when it writes Session("HospitalTime").
    ''' </summary>
    Public Class ns_vitals_aspx
        Inherits NS_Vitals
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by all instances and set by the first constructed instance, so later instances
        ''' skip reading the resource and building the dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The page's string resource, read once and shared. Each instance points at it in
        ''' FrameworkInitialize, and every CreateResourceBasedLiteralControl and
        ''' WriteUTF8ResourceString call takes an offset and length into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page's two source paths, added to each instance's dependencies in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            ' Set on every instance, unlike the shared fields below, because the virtual path
            ' belongs to the page object itself.
            Me.AppRelativeVirtualPath = "~/NS/Vitals.aspx"
            ' Only the first construction fills the shared resource and dependency fields. Later
            ' ones reuse them, so the resource is read once per application domain.
            If Not ns_vitals_aspx.__initialized Then
                ns_vitals_aspx.__stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) declares indices 0 and 1, so the array holds exactly the two
                ' paths assigned next.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/Vitals.aspx"
                dependencies(1) = "~/NS/Vitals.aspx.vb"
                ' The wrapped form is what AddWrappedFileDependencies expects later, so it is
                ' built once here rather than per request.
                ns_vitals_aspx.__fileDependencies = GetWrappedFileDependencies(dependencies)
                ' Raised only after both shared fields are filled, so an instance that sees True
                ' finds them ready.
                ns_vitals_aspx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers by method name, such as
        ''' Page_Load. Any page event handling has to be attached explicitly, for example with
        ''' Handles clauses in the base class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControlScriptManager1() As ScriptManager
            ' The ScriptManager must be in the form before the UpdateProgress and UpdatePanel, and
            ' __BuildControlVitals adds it first.
            Dim ctrl As ScriptManager = New ScriptManager()
            ' Storing the control in the inherited field is what lets page code use it by name.
            ' Builders that skip this step produce controls that can only be found through the
            ' tree.
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Plain progress text with no server controls. It shows only while an asynchronous
            ' postback is running, because it lives in the UpdateProgress template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top:30px;"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = ctrl
            ' CompiledTemplateBuilder defers building the template until the UpdateProgress needs
            ' it. With no AssociatedUpdatePanelID set, the message appears for an asynchronous
            ' postback from any update panel on the page.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnChanged() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable from page code as hdnChanged; the value it carries is set and read outside
            ' this builder.
            Me.hdnChanged = ctrl
            ' TemplateControl names this page as the control's owning template, which the control
            ' uses when resolving relative paths.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChanged"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidMode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Stored as hidMode for page code; the same pattern of field, owner and ID holds for
            ' each hidden field down to hidCurrentTime.
            Me.hidMode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidNaCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' The page-level hidNaCode. Each repeater row also has a hidden field with this ID,
            ' but those live inside RepeaterItem naming containers and get distinct unique IDs, so
            ' the two do not collide.
            Me.hidNaCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidNaCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidsSlno() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable as hidsSlno; like the other hidden fields it starts empty, since nothing
            ' here assigns a value.
            Me.hidsSlno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidsSlno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidCDate() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable as hidCDate. Its value is whatever code or script places in it; this
            ' builder only creates the empty field.
            Me.hidCDate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidCallFrom() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable as hidCallFrom. It is distinct from the CallFrom request value that the
            ' render step writes into the page script.
            Me.hidCallFrom = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCallFrom"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidAlert() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable as hidAlert; placed inside the update panel with the other hidden fields.
            Me.hidAlert = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAlert"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidCurrentTime() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' Reachable as hidCurrentTime. It is the last hidden field added before the first
            ' repeater.
            Me.hidCurrentTime = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCurrentTime"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As HtmlInputCheckBox
            ' Not stored in a field, so server code can reach this header checkbox only through
            ' FindControl on the header item. Its ID is unique only within that item.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkCommon")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Change Date & Time")
            ' The ID is set after the class and title attributes. Attribute order affects only the
            ' rendered markup, not behaviour.
            ctrl.ID = "chkDateChange1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As HtmlGenericControl
            ' A server-side label element with an ID, so FindControl can locate it even though no
            ' field refers to it. Compare lblNow2 in the second header, which is plain markup.
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
            ctrl.ID = "lblNow1"
            Dim parser As IParserAccessor = ctrl
            ' Leading line break and spaces are part of the label's content and render inside the
            ' element.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    Now"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As HtmlInputText
            ' Date entry for the first header row. It is read-only, so the value can be set only
            ' by the picker the click opens, not by typing.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDate1"
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ' The datepicker receives a fixed id string. Renaming rptVitals1 or txtDate1 means
            ' editing this literal by hand, because nothing ties it to the control's rendered id.
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "javascript: datepickerSet('rptVitals1_txtDate1')")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' Starts with display: none, so the field takes no space until its style is changed.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; float: right;width:80%;" & vbCrLf & "                                                    text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As HtmlInputText
            ' Celsius entry field. The placeholder shows the unit sign in the empty box.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' MaxLength only becomes the browser's maxlength attribute. The server does not
            ' shorten posted values to 7 characters.
            ctrl.MaxLength = 7
            ctrl.ID = "txtTemp"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "℃")
            ' A keypress handler that returns false cancels the key. numDotOnly is used on fields
            ' meant to accept a decimal point, and numOnly on whole-number fields.
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            ' autocomplete off stops the browser from offering values typed into this field
            ' before.
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%;" & vbCrLf & "                                                    text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control9() As HtmlInputText
            ' Fahrenheit twin of txtTemp, with the same 7-character limit and decimal key filter.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 7
            ctrl.ID = "txtTempFaren"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "℉")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%;" & vbCrLf & "                                                    text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control10() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Pulse accepts whole digits through numOnly, up to 4 characters.
            ctrl.MaxLength = 4
            ctrl.ID = "txtPulse"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control11() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Respiration uses the same 4-character, digits-only rules as pulse.
            ctrl.MaxLength = 4
            ctrl.ID = "txtResp"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Systolic entry, 5 characters of digits. It shares a cell with txtDbp.
            ctrl.MaxLength = 5
            ctrl.ID = "txtSbp"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control13() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Diastolic entry with the same limits as txtSbp. The item row shows both values
            ' joined by a dash.
            ctrl.MaxLength = 5
            ctrl.ID = "txtDbp"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Weight uses numOnly, so a decimal point cannot be typed here, unlike the temperature
            ' fields.
            ctrl.MaxLength = 6
            ctrl.ID = "txtWeight"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Height follows the same 6-character, digits-only rules as weight.
            ctrl.MaxLength = 6
            ctrl.ID = "txtHeight"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtBMI"
            ' Read-only with tabindex -1, so the user can neither type into BMI nor tab to it. Its
            ' value has to be supplied some other way than typing.
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ctrl.MaxLength = 9
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "-1")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp15"
            ' Only 2 characters are allowed, the shortest limit in the first header row.
            ctrl.MaxLength = 2
            ctrl.ID = "txtComp15"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control18() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' FiO2 entry, 6 digits. It is the last input in the first header row.
            ctrl.MaxLength = 6
            ctrl.ID = "txtFiO2"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Each resource literal is an offset and length into the shared string resource, and
            ' the slices follow one another. This one runs from 0 for 3949 characters, so the next
            ' begins at 3949.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 3949, True))
            ' Controls are appended in markup order, so the order of these AddParsedSubObject
            ' calls is the order they render in. Moving a call moves the control on the page.
            Dim chkDateChange1 As HtmlInputCheckBox = Me.__BuildControl__control5()
            parser.AddParsedSubObject(chkDateChange1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim lblNow1 As HtmlGenericControl = Me.__BuildControl__control6()
            parser.AddParsedSubObject(lblNow1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim txtDate1 As HtmlInputText = Me.__BuildControl__control7()
            parser.AddParsedSubObject(txtDate1)
            ' Slice from 3949 for 398 characters. 3949 + 398 = 4347 is where the header's closing
            ' slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3949, 398, True))
            Dim txtTemp As HtmlInputText = Me.__BuildControl__control8()
            parser.AddParsedSubObject(txtTemp)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim txtTempFaren As HtmlInputText = Me.__BuildControl__control9()
            parser.AddParsedSubObject(txtTempFaren)
            ' Literal markup closes the temperature cell and opens the pulse cell. Cell widths and
            ' classes exist only in strings like this one.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:10%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtPulse As HtmlInputText = Me.__BuildControl__control10()
            parser.AddParsedSubObject(txtPulse)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:9%;"" align=""center"" nowrap=""nowrap"" class=""TableData2 FS11"">" & vbCrLf & "                                                "))
            Dim txtResp As HtmlInputText = Me.__BuildControl__control11()
            parser.AddParsedSubObject(txtResp)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:9%;"" align=""center"" nowrap=""nowrap"" class=""TableData2 FS11"">" & vbCrLf & "                                                "))
            Dim txtSbp As HtmlInputText = Me.__BuildControl__control12()
            parser.AddParsedSubObject(txtSbp)
            ' Systolic and diastolic share one cell, with only whitespace between them.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim txtDbp As HtmlInputText = Me.__BuildControl__control13()
            parser.AddParsedSubObject(txtDbp)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtWeight As HtmlInputText = Me.__BuildControl__control14()
            parser.AddParsedSubObject(txtWeight)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td  style=""width:8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtHeight As HtmlInputText = Me.__BuildControl__control15()
            parser.AddParsedSubObject(txtHeight)
            ' The row continues with the BMI cell; the blank lines inside the string render as
            ' whitespace only.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & vbCrLf & "                                              <td  style=""width:8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtBMI As HtmlInputText = Me.__BuildControl__control16()
            parser.AddParsedSubObject(txtBMI)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & vbCrLf & "                                            <td  style=""width:10%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp15 As HtmlInputText = Me.__BuildControl__control17()
            parser.AddParsedSubObject(txtComp15)
            ' Opens the FiO2 cell, the last literal cell opening in this header.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                             <td style=""width: 8%;""align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtFiO2 As HtmlInputText = Me.__BuildControl__control18()
            parser.AddParsedSubObject(txtFiO2)
            ' The closing slice runs from 4347 for 348 characters and ends at 4695, exactly where
            ' the second repeater's header slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4347, 348, True))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control23() As DataBoundLiteralControl
            ' DataBoundLiteralControl(2, 1) holds two static strings around one bound slot and
            ' renders them as static 0, bound 0, static 1.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & vbCrLf & "                                    " & vbCrLf & "                                        ")
            ' The handler runs when the repeater binds the item, once per data row.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control23
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the reading's date into the cell's bound slot using GenFunction.GetDateString
        ''' with the given pattern. When VTD_DATE is DBNull it writes an empty string instead, so
        ''' the cell shows only whitespace.
        ''' </summary>
        Public Sub __DataBind__control23(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' BindingContainer is the nearest naming container, here the RepeaterItem, so this
            ' handler works only for controls inside an item template. A header item has no
            ' DataItem.
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' If(...) evaluates only the branch it picks, so CDate never receives a DBNull here.
            target.SetDataBoundString(0, Convert.ToString(If(Not IsDBNull(container.DataItem("VTD_DATE")), New GenFunction().GetDateString(CDate(container.DataItem("VTD_DATE")), "dd/MM/yyyy hh:mm tt"), ""), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control24() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The same ID is used in every row and in the second repeater. Each RepeaterItem is a
            ' naming container, so the rendered ids stay distinct.
            ctrl.ID = "hidDate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
            Return ctrl
        End Function

        ''' <summary>
        ''' Stores the date as text for the row. It is formatted directly, not through
        ''' GetDateString, so the two can differ in form.
        ''' </summary>
        Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' In a .NET custom format, '/' is replaced by the current culture's date separator and
            ' tt by its AM/PM designator. In an English culture, 14:30 becomes 02:30 PM, because
            ' hh is the 12-hour clock.
            target.Value = Convert.ToString(CDate(container.DataItem("VTD_DATE")).ToString("dd/MM/yyyy hh:mm tt"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As HtmlTableCell
            ' A server-side td, so its attributes and children are controls rather than one
            ' literal string.
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:15%;")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            Dim dateLiteral As DataBoundLiteralControl = Me.__BuildControl__control23()
            Dim parser As IParserAccessor = ctrl
            ' The visible date literal goes first, then the hidden copy, so both sit in the same
            ' cell.
            parser.AddParsedSubObject(dateLiteral)
            Dim hidDate As HtmlInputHidden = Me.__BuildControl__control24()
            parser.AddParsedSubObject(hidDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control26() As ImageButton
            Dim ctrl As ImageButton = New ImageButton()
            ' Applies any theme skin for ImageButton before the explicit settings below, so values
            ' set here override the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ' The ID repeats per row; the RepeaterItem keeps each instance's unique ID distinct.
            ctrl.ID = "imgEdit"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px;margin-top:1px;")
            ctrl.CssClass = "NewButton"
            ctrl.ImageUrl = "../Img/Edit.png"
            ctrl.ToolTip = "Edit Row"
            ' A click bubbles to the repeater's ItemCommand with CommandName EditRow, so one
            ' handler serves every row and tells rows apart by CommandArgument.
            ctrl.CommandName = "EditRow"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
            Return ctrl
        End Function

        ''' <summary>
        ''' Gives the row's edit button its identifying argument during binding.
        ''' </summary>
        Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' VT_SLNO becomes the command argument. ImageButton keeps CommandArgument in view
            ' state, so the value is still there on the postback the click triggers. DBNull
            ' converts to an empty string.
            target.CommandArgument = Convert.ToString(container.DataItem("VT_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control25() As HtmlTableCell
            ' Narrow left-aligned cell, 2% wide, holding only the edit button.
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:2%;")
            ctrl.Align = "left"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim imgEdit As ImageButton = Me.__BuildControl__control26()
            parser.AddParsedSubObject(imgEdit)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control28() As DataBoundLiteralControl
            ' DataBoundLiteralControl(4, 3) interleaves four static strings with three bound
            ' slots: static 0, bound 0, static 1, bound 1, static 2, bound 2, static 3. That lays
            ' out a small three-cell table for Celsius, a dash and Fahrenheit.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(4, 3)
            ctrl.SetStaticString(0, vbCrLf & "                                        <table  style=""width:100%;"">" & vbCrLf & "                                            <tr>" & vbCrLf & "                                                <td align=""right"" nowrap=""nowrap"" class="""">" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(1, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td align=""center"" nowrap=""nowrap""  class="""">" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(2, vbCrLf & "                                                </td>" & vbCrLf & "                                                <td align=""left"" nowrap=""nowrap""  class="""">" & vbCrLf & "                                                    ")
            ctrl.SetStaticString(3, vbCrLf & "                                                </td>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                        </table>" & vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control28
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the three slots of the temperature mini-table. For Temperature 37.5 and FarenHeat
        ''' 99.5 the cell reads 37.5℃ - 99.5℉. For 0 and 32 both sides are blank and only the dash
        ''' shows.
        ''' </summary>
        Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A stored 0 displays as blank, so 0 acts as "not recorded" for display. IIf evaluates
            ' both branches before choosing, so Val and the concatenation run even for a 0
            ' reading. &#8451; is the degree-Celsius sign entity.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("Temperature") = 0, "", Val(container.DataItem("Temperature")) & "&#8451;"), CultureInfo.CurrentCulture))
            ' The middle slot is always a dash, even when both readings are blank.
            target.SetDataBoundString(1, Convert.ToString("-", CultureInfo.CurrentCulture))
            ' The cut-off is 32 rather than 0 because 32℉ equals 0℃, the value the Celsius cell
            ' already treats as blank. Any Fahrenheit value at or below 32 shows as blank, not
            ' just 32. &#8457; is the degree-Fahrenheit sign entity.
            target.SetDataBoundString(2, Convert.ToString(IIf(container.DataItem("FarenHeat") <= 32, "", Val(container.DataItem("FarenHeat")) & "&#8457;"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control27() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            ' The cell's height, width and font size come from this inline style; the mini-table
            ' inside carries its own widths.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 0px; width:10%;" & vbCrLf & "                                       font-size: 5px;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control28()
            Dim parser As IParserAccessor = ctrl
            ' The literal is the cell's only child, so the bound mini-table is the whole cell.
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control30() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control30
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the pulse into the cell, with a stored 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control30(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Val yields a Double, so trailing zeros go away: a stored 72.0 shows as 72. A zero
            ' reading shows as an empty cell, by the same rule as temperature.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("Pulse") = 0, "", Val(container.DataItem("Pulse"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control29() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:10%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control30()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control32() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control32
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the respiration rate into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control32(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same zero-as-blank rule. Val drops trailing zeros, so 18.00 displays as 18.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("Respiration") = 0, "", Val(container.DataItem("Respiration"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control31() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:9%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control32()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control34() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control34
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes blood pressure as systolic-dash-diastolic into one cell.
        ''' </summary>
        Public Sub __DataBind__control34(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A systolic of 0 blanks the whole cell whatever the diastolic is. SBP 120 with DBP 80
            ' gives 120-80, and SBP 120 with DBP 0 gives 120-. DBP skips Val, so it appears in its
            ' stored form.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("SBP") = 0, "", Val(container.DataItem("SBP")) & "-" & IIf(container.DataItem("DBP") = 0, "", container.DataItem("DBP"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control33() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:9%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control34()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control36() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control36
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the weight into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control36(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero weight shows as blank; Val turns 64.50 into 64.5.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("WEIGHT") = 0, "", Val(container.DataItem("WEIGHT"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control35() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:9%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control36()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control38() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control38
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the height into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control38(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero height shows as blank; any other value passes through Val and loses trailing
            ' zeros.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("HEIGHT") = 0, "", Val(container.DataItem("HEIGHT"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control37() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:9%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control38()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control40() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ' This static string starts with a space before the line break, a whitespace-only
            ' difference from the other cells.
            ctrl.SetStaticString(0, " " & vbCrLf & "                                       ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control40
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes BMI into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control40(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A stored 0 shows as blank, and 22.50 displays as 22.5 after Val.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("BMI") = 0, "", Val(container.DataItem("BMI"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control39() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:9%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control40()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control42() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control42
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes SPO2 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control42(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' SPO2 has no entry field in this header's server controls, yet the item row still
            ' shows the column.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("SPO2") = 0, "", Val(container.DataItem("SPO2"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control41() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:10%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control42()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control44() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control44
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes FiO2 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control44(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero shows as blank, so a genuine zero cannot be told apart from an empty reading.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("FiO2") = 0, "", Val(container.DataItem("FiO2"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control43() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:10%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control44()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control46() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                        ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control46
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the recording user's name into the cell, or nothing when USERNAME is DBNull.
        ''' </summary>
        Public Sub __DataBind__control46(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The name is proper-cased and prefixed: NURSE ONE becomes By Nurse One. If(...) keeps
            ' StrConv from ever receiving a DBNull.
            target.SetDataBoundString(0, Convert.ToString(If(IsDBNull(container.DataItem("USERNAME")), "", "By " & StrConv(container.DataItem("USERNAME"), VbStrConv.ProperCase)), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control47() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Same ID as the page-level hidNaCode. FindControl on an item returns this row's copy,
            ' while the page-level one is found on the page's own naming scope.
            ctrl.ID = "hidNaCode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control47
            Return ctrl
        End Function

        Public Sub __DataBinding__control47(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Carries the row's US_CODE. Convert.ToString turns a DBNull into an empty string
            ' rather than failing.
            target.Value = Convert.ToString(container.DataItem("US_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control45() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:3%;")
            ' The user's name and their code share the last cell: the visible text first, then the
            ' hidden field.
            Dim userLiteral As DataBoundLiteralControl = Me.__BuildControl__control46()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(userLiteral)
            Dim hidUserCode As HtmlInputHidden = Me.__BuildControl__control47()
            parser.AddParsedSubObject(hidUserCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control21(ByVal __ctrl As HtmlTableCellCollection)
            Dim dateCell As HtmlTableCell = Me.__BuildControl__control22()
            __ctrl.Add(dateCell)
            Dim editCell As HtmlTableCell = Me.__BuildControl__control25()
            __ctrl.Add(editCell)
            Dim temperatureCell As HtmlTableCell = Me.__BuildControl__control27()
            __ctrl.Add(temperatureCell)
            Dim pulseCell As HtmlTableCell = Me.__BuildControl__control29()
            __ctrl.Add(pulseCell)
            Dim respirationCell As HtmlTableCell = Me.__BuildControl__control31()
            __ctrl.Add(respirationCell)
            Dim pressureCell As HtmlTableCell = Me.__BuildControl__control33()
            __ctrl.Add(pressureCell)
            Dim weightCell As HtmlTableCell = Me.__BuildControl__control35()
            __ctrl.Add(weightCell)
            Dim heightCell As HtmlTableCell = Me.__BuildControl__control37()
            __ctrl.Add(heightCell)
            Dim bmiCell As HtmlTableCell = Me.__BuildControl__control39()
            __ctrl.Add(bmiCell)
            Dim spo2Cell As HtmlTableCell = Me.__BuildControl__control41()
            __ctrl.Add(spo2Cell)
            Dim fio2Cell As HtmlTableCell = Me.__BuildControl__control43()
            __ctrl.Add(fio2Cell)
            Dim userCell As HtmlTableCell = Me.__BuildControl__control45()
            ' The user cell is added last, so it is the rightmost column of the first table.
            __ctrl.Add(userCell)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control20() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            ' The row is a server control with a fixed ID; each item's naming container keeps the
            ' repeated trvital IDs distinct.
            ctrl.TemplateControl = Me
            ctrl.ID = "trvital"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%;")
            ' Cells go in through the row's Cells collection, because an HtmlTableRow accepts only
            ' HtmlTableCell children.
            Me.__BuildControl__control21(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control19(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim trvital As HtmlTableRow = Me.__BuildControl__control20()
            parser.AddParsedSubObject(trvital)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control48(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer emits the closing tbody and table tags. The header template's markup has
            ' to leave those elements open, so changing one side means changing the other.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody>" & vbCrLf & "                                 </table>" & vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlrptVitals1() As Repeater
            Dim ctrl As Repeater = New Repeater()
            Me.rptVitals1 = ctrl
            ctrl.TemplateControl = Me
            ' The header is built once per DataBind and the item template once per data row; the
            ' footer follows the last item.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control19))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control48))
            ' The ID is also baked into the datepicker call string in the header. Changing it here
            ' alone leaves that string pointing at the old name.
            ctrl.ID = "rptVitals1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control50() As HtmlInputCheckBox
            ' Second header's date-change checkbox. Like the first, it is reachable only through
            ' FindControl on the header item.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkCommon")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Change Date & Time")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left")
            ctrl.ID = "chkDateChange2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control51() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDate2"
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ' Same fixed-id datepicker call as the first header, built on rptVitals2 and txtDate2.
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "javascript: datepickerSet('rptVitals2_txtDate2')")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; float: right;width:80%;" & vbCrLf & "                                                    text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control52() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' The first of six txtComp entry fields. They sit in the same left-to-right order as
            ' the ETCO2 through FHS cells in the item row. This one allows 4 characters, the
            ' others 7.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp8"
            ctrl.MaxLength = 4
            ctrl.ID = "txtComp8"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control53() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Decimal-capable entry with a 7-character limit; txtComp10 through txtComp13 follow
            ' the same pattern.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp9"
            ctrl.MaxLength = 7
            ctrl.ID = "txtComp9"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control54() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            ' Same rules as txtComp9: numDotOnly keypress filter, 7 characters, no autocomplete.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp10"
            ctrl.MaxLength = 7
            ctrl.ID = "txtComp10"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control55() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ctrl.TemplateControl = Me
            ' Same rules as txtComp9.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp11"
            ctrl.MaxLength = 7
            ctrl.ID = "txtComp11"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control56() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Same rules as txtComp9.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp12"
            ctrl.MaxLength = 7
            ctrl.ID = "txtComp12"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control57() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' The last of the six txtComp fields, with the same rules as txtComp9.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtComp13"
            ctrl.MaxLength = 7
            ctrl.ID = "txtComp13"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control58() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Whole-digit entry for head circumference, 6 characters. Entry fields from here to
            ' the checkbox use numOnly.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 6
            ctrl.ID = "txtHeadCircumference"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control59() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Digits-only entry for the Apgar score, 6 characters.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 6
            ctrl.ID = "txtApgarScore"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control60() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Digits-only entry for abdominal girth, 6 characters.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 6
            ctrl.ID = "txtAbdominalGirth"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control61() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Digits-only entry for PaO2, 6 characters.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 6
            ctrl.ID = "txtPaO2"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control62() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Digits-only entry for the GSC score, 6 characters.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.MaxLength = 6
            ctrl.ID = "txtGSCscore"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; text-align: center")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control63() As HtmlInputCheckBox
            ' The entry row's bowel-washing checkbox. It is enabled, unlike the disabled per-row
            ' copy that only displays a stored value.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkBowel")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Bowel Washing")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center")
            ctrl.ID = "chkBowelWash"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control49(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Slice from 4695 for 3945 characters; 4695 + 3945 = 8640 is where the next slice
            ' begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4695, 3945, True))
            Dim chkDateChange2 As HtmlInputCheckBox = Me.__BuildControl__control50()
            parser.AddParsedSubObject(chkDateChange2)
            ' lblNow2 is plain markup inside a literal, not a server control, so server code
            ' cannot reach it the way it can reach lblNow1.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                <label id=""lblNow2"">" & vbCrLf & "                                                    Now</label>" & vbCrLf & "                                                "))
            Dim txtDate2 As HtmlInputText = Me.__BuildControl__control51()
            parser.AddParsedSubObject(txtDate2)
            ' Slice from 8640 for 399 characters, ending at 9039.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8640, 399, True))
            Dim txtComp8 As HtmlInputText = Me.__BuildControl__control52()
            parser.AddParsedSubObject(txtComp8)
            ' Each literal closes one cell and opens the next, all 8% wide with the same classes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp9 As HtmlInputText = Me.__BuildControl__control53()
            parser.AddParsedSubObject(txtComp9)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp10 As HtmlInputText = Me.__BuildControl__control54()
            parser.AddParsedSubObject(txtComp10)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp11 As HtmlInputText = Me.__BuildControl__control55()
            parser.AddParsedSubObject(txtComp11)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp12 As HtmlInputText = Me.__BuildControl__control56()
            parser.AddParsedSubObject(txtComp12)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtComp13 As HtmlInputText = Me.__BuildControl__control57()
            parser.AddParsedSubObject(txtComp13)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtHeadCircumference As HtmlInputText = Me.__BuildControl__control58()
            parser.AddParsedSubObject(txtHeadCircumference)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;""align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtApgarScore As HtmlInputText = Me.__BuildControl__control59()
            parser.AddParsedSubObject(txtApgarScore)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;""align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtAbdominalGirth As HtmlInputText = Me.__BuildControl__control60()
            parser.AddParsedSubObject(txtAbdominalGirth)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                             <td style=""width: 8%;""align=""center"" nowrap=""nowrap"" class=""TableData FS11"">" & vbCrLf & "                                                "))
            Dim txtPaO2 As HtmlInputText = Me.__BuildControl__control61()
            parser.AddParsedSubObject(txtPaO2)
            ' Slice from 9039 for 270 characters, ending at 9309.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9039, 270, True))
            Dim txtGSCscore As HtmlInputText = Me.__BuildControl__control62()
            parser.AddParsedSubObject(txtGSCscore)
            ' Slice from 9309 for 277 characters, ending at 9586.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9309, 277, True))
            Dim chkBowelWash As HtmlInputCheckBox = Me.__BuildControl__control63()
            parser.AddParsedSubObject(chkBowelWash)
            ' Slice from 9586 for 303 characters. It ends at 9889, where the update panel's
            ' content slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9586, 303, True))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control68() As DataBoundLiteralControl
            ' Static strings around the date slot; the second has a trailing space and extra blank
            ' line, which affect only whitespace.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                          ")
            ctrl.SetStaticString(1, " " & vbCrLf & "                                      " & vbCrLf & "                                        ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control68
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the reading's date into the second table's date cell using the same GetDateString
        ''' call and pattern as the first table, with a DBNull date giving an empty cell.
        ''' </summary>
        Public Sub __DataBind__control68(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' If(...) short-circuits, so GetDateString is called only for a non-null date.
            target.SetDataBoundString(0, Convert.ToString(If(Not IsDBNull(container.DataItem("VTD_DATE")), New GenFunction().GetDateString(CDate(container.DataItem("VTD_DATE")), "dd/MM/yyyy hh:mm tt"), ""), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control69() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control69
            Return ctrl
        End Function

        ''' <summary>
        ''' Stores the row's date as text, formatted directly rather than through GetDateString.
        ''' </summary>
        Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Culture-dependent output again: '/' becomes the culture's date separator and tt its
            ' designator.
            target.Value = Convert.ToString(CDate(container.DataItem("VTD_DATE")).ToString("dd/MM/yyyy hh:mm tt"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control67() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:15%;")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            Dim dateLiteral As DataBoundLiteralControl = Me.__BuildControl__control68()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(dateLiteral)
            Dim hidDate As HtmlInputHidden = Me.__BuildControl__control69()
            parser.AddParsedSubObject(hidDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control71() As ImageButton
            Dim ctrl As ImageButton = New ImageButton()
            ' Theme skin first, then explicit properties, so the settings below win over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgEdit"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px;margin-top:1px;")
            ctrl.CssClass = "NewButton"
            ctrl.ImageUrl = "../Img/Edit.png"
            ctrl.ToolTip = "Edit Row"
            ' Same EditRow command as the first table. A handler on rptVitals2's ItemCommand has
            ' to be attached separately, because each repeater raises its own event.
            ctrl.CommandName = "EditRow"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control71
            Return ctrl
        End Function

        Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' VT_SLNO again identifies the row; DBNull gives an empty argument.
            target.CommandArgument = Convert.ToString(container.DataItem("VT_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control70() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "left"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:2%;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim imgEdit As ImageButton = Me.__BuildControl__control71()
            parser.AddParsedSubObject(imgEdit)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control73() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control73
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes ETCO2 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control73(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ETCO2 of 0 renders blank; other values go through Val, so trailing zeros disappear.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("ETCO2") = 0, "", Val(container.DataItem("ETCO2"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control72() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control73()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control75() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control75
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes PCO2 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control75(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero PCO2 shows as blank; for example 40.0 displays as 40.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("PCO2") = 0, "", Val(container.DataItem("PCO2"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control74() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control75()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control77() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control77
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes HCO3 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control77(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero HCO3 shows as blank, and 24.50 displays as 24.5.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("HCO3") = 0, "", Val(container.DataItem("HCO3"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control76() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control77()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control79() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control79
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes CVP into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control79(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero CVP shows as blank; otherwise the value passes through Val.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("CVP") = 0, "", Val(container.DataItem("CVP"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control78() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control79()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control81() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control81
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes pH into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control81(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A pH of 0 renders blank, and 7.40 displays as 7.4 after Val.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("PH") = 0, "", Val(container.DataItem("PH"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control80() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control81()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control83() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control83
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes FHS into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control83(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero FHS renders as an empty cell.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("FHS") = 0, "", Val(container.DataItem("FHS"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control82() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control83()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control85() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control85
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes HC into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control85(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero HC renders blank; the column lines up with the head-circumference entry field
            ' in the header.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("HC") = 0, "", Val(container.DataItem("HC"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control84() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control85()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control87() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control87
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the Apgar score into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control87(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' An Apgar score of 0 renders blank, the same as no score at all.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("Apgar_Score") = 0, "", Val(container.DataItem("Apgar_Score"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control86() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control87()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control89() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control89
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes abdominal girth into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control89(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero girth shows as blank; other values pass through Val.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("AbdomGirth") = 0, "", Val(container.DataItem("AbdomGirth"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control88() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control89()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control91() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control91
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes PaO2 into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control91(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Zero PaO2 renders blank; the column matches the txtPaO2 entry field.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("PaO2") = 0, "", Val(container.DataItem("PaO2"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control90() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control91()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control93() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control93
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the GSC score into the cell, with 0 shown as blank.
        ''' </summary>
        Public Sub __DataBind__control93(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A GSC score of 0 renders blank.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("GSCscore") = 0, "", Val(container.DataItem("GSCscore"))), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control92() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim valueLiteral As DataBoundLiteralControl = Me.__BuildControl__control93()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(valueLiteral)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control95() As HtmlInputCheckBox
            ' Display-only checkbox. It is disabled and not data-bound, so nothing here sets its
            ' checked state. The row's BowelWash value reaches the page only through hidBowelWash.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkBowel")
            ' Browsers do not post disabled inputs, so this checkbox never contributes a posted
            ' value.
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Bowel Washing")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center")
            ctrl.ID = "chkBowelWashing"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control96() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBowelWash"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control96
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies the row's BowelWash value into the hidden field.
        ''' </summary>
        Public Sub __DataBinding__control96(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString gives an empty string for DBNull and the text form otherwise, for
            ' example True for a Boolean column.
            target.Value = Convert.ToString(container.DataItem("BowelWash"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control94() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:8%;")
            Dim parser As IParserAccessor = ctrl
            ' Whitespace, then the checkbox, then the hidden value, all in one 8%-wide cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                        "))
            Dim chkBowelWashing As HtmlInputCheckBox = Me.__BuildControl__control95()
            parser.AddParsedSubObject(chkBowelWashing)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim hidBowelWash As HtmlInputHidden = Me.__BuildControl__control96()
            parser.AddParsedSubObject(hidBowelWash)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control98() As DataBoundLiteralControl
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.SetStaticString(0, vbCrLf & "                                        ")
            ctrl.SetStaticString(1, vbCrLf & "                                        ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control98
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the recording user's name into the second table's user cell, proper-cased and
        ''' prefixed with By, or nothing for a DBNull name.
        ''' </summary>
        Public Sub __DataBind__control98(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' If(...) guards StrConv against DBNull, the same as in the first table.
            target.SetDataBoundString(0, Convert.ToString(If(IsDBNull(container.DataItem("USERNAME")), "", "By " & StrConv(container.DataItem("USERNAME"), VbStrConv.ProperCase)), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control99() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidNaCode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control99
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies US_CODE into this row's own hidNaCode copy.
        ''' </summary>
        Public Sub __DataBinding__control99(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' DBNull becomes an empty string through Convert.ToString.
            target.Value = Convert.ToString(container.DataItem("US_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control97() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:3%;")
            ctrl.Align = "center"
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableHead")
            Dim userLiteral As DataBoundLiteralControl = Me.__BuildControl__control98()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(userLiteral)
            Dim hidUserCode As HtmlInputHidden = Me.__BuildControl__control99()
            parser.AddParsedSubObject(hidUserCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control66(ByVal __ctrl As HtmlTableCellCollection)
            Dim dateCell As HtmlTableCell = Me.__BuildControl__control67()
            __ctrl.Add(dateCell)
            Dim editCell As HtmlTableCell = Me.__BuildControl__control70()
            __ctrl.Add(editCell)
            Dim etco2Cell As HtmlTableCell = Me.__BuildControl__control72()
            __ctrl.Add(etco2Cell)
            Dim pco2Cell As HtmlTableCell = Me.__BuildControl__control74()
            __ctrl.Add(pco2Cell)
            Dim hco3Cell As HtmlTableCell = Me.__BuildControl__control76()
            __ctrl.Add(hco3Cell)
            Dim cvpCell As HtmlTableCell = Me.__BuildControl__control78()
            __ctrl.Add(cvpCell)
            Dim phCell As HtmlTableCell = Me.__BuildControl__control80()
            __ctrl.Add(phCell)
            Dim fhsCell As HtmlTableCell = Me.__BuildControl__control82()
            __ctrl.Add(fhsCell)
            Dim hcCell As HtmlTableCell = Me.__BuildControl__control84()
            __ctrl.Add(hcCell)
            Dim apgarCell As HtmlTableCell = Me.__BuildControl__control86()
            __ctrl.Add(apgarCell)
            Dim girthCell As HtmlTableCell = Me.__BuildControl__control88()
            __ctrl.Add(girthCell)
            Dim pao2Cell As HtmlTableCell = Me.__BuildControl__control90()
            __ctrl.Add(pao2Cell)
            Dim gscCell As HtmlTableCell = Me.__BuildControl__control92()
            __ctrl.Add(gscCell)
            Dim bowelCell As HtmlTableCell = Me.__BuildControl__control94()
            __ctrl.Add(bowelCell)
            Dim userCell As HtmlTableCell = Me.__BuildControl__control97()
            ' The user cell is rightmost, as in the first table.
            __ctrl.Add(userCell)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control65() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            ctrl.TemplateControl = Me
            ' Same ID as the first table's row. Distinct repeaters and items keep the rendered ids
            ' apart.
            ctrl.ID = "trvital"
            ' Cells go through the Cells collection, which accepts only table cells.
            Me.__BuildControl__control66(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control64(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim trvital As HtmlTableRow = Me.__BuildControl__control65()
            parser.AddParsedSubObject(trvital)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control100(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Closes the tbody and table that the second header's markup opens.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlrptVitals2() As Repeater
            Dim ctrl As Repeater = New Repeater()
            Me.rptVitals2 = ctrl
            ctrl.TemplateControl = Me
            ' Header, item and footer templates are built per DataBind, in the same arrangement as
            ' the first repeater.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control49))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control64))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control100))
            ctrl.ID = "rptVitals2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnChart() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            ' Exposed as btnChart. The label text is the button's only content.
            Me.btnChart = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnChart"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal")
            Dim parser As IParserAccessor = ctrl
            ' The leading line break and spaces render inside the button along with the label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Vitals Analysis Chart"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnPrev() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.btnPrev = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnPrev"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal")
            Dim parser As IParserAccessor = ctrl
            ' The [Alt+Z] in the label is text only; nothing in this builder assigns an access
            ' key.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Go to Previous [Alt+Z]"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtnSkip() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.btnSkip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnSkip"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal")
            Dim parser As IParserAccessor = ctrl
            ' As with btnPrev, [Alt+X] is label text, not a key binding set here.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Skip to Next [Alt+X]"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtSaveNew() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.btSaveNew = ctrl
            ctrl.TemplateControl = Me
            ' An explicit submit type with display:none. The button is in the markup and posts the
            ' form if activated, but it is not visible.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btSaveNew"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As Button = New Button()
            Me.btSave = ctrl
            ctrl.TemplateControl = Me
            ' Skin first, then ID, class and text, so the explicit values override the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Save[Alt+S]"
            ' With UseSubmitBehavior False the button renders as type button and posts back
            ' through client script. Pressing Enter in a text box does not activate it, and inside
            ' the update panel the postback is asynchronous.
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Slice from 9889 for 331 characters; 9889 + 331 = 10220 is where the slice after the
            ' repeaters begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9889, 331, True))
            Dim changedField As HtmlInputHidden = Me.__BuildControlhdnChanged()
            ' Hidden fields are added in a fixed sequence from hdnChanged to hidCurrentTime,
            ' before both tables.
            parser.AddParsedSubObject(changedField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 " & vbCrLf & "                        "))
            Dim modeField As HtmlInputHidden = Me.__BuildControlhidMode()
            parser.AddParsedSubObject(modeField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim naCodeField As HtmlInputHidden = Me.__BuildControlhidNaCode()
            parser.AddParsedSubObject(naCodeField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim slnoField As HtmlInputHidden = Me.__BuildControlhidsSlno()
            parser.AddParsedSubObject(slnoField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim cDateField As HtmlInputHidden = Me.__BuildControlhidCDate()
            parser.AddParsedSubObject(cDateField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim callFromField As HtmlInputHidden = Me.__BuildControlhidCallFrom()
            parser.AddParsedSubObject(callFromField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim alertField As HtmlInputHidden = Me.__BuildControlhidAlert()
            parser.AddParsedSubObject(alertField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            Dim currentTimeField As HtmlInputHidden = Me.__BuildControlhidCurrentTime()
            parser.AddParsedSubObject(currentTimeField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     " & vbCrLf & "                               " & vbCrLf & "                                    "))
            ' Both repeaters live in the panel's content, so a partial postback that refreshes the
            ' panel re-renders both tables.
            Dim vitalsRepeater1 As Repeater = Me.__BuildControlrptVitals1()
            parser.AddParsedSubObject(vitalsRepeater1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              " & vbCrLf & "                                    "))
            Dim vitalsRepeater2 As Repeater = Me.__BuildControlrptVitals2()
            parser.AddParsedSubObject(vitalsRepeater2)
            ' Slice from 10220 for 588 characters, ending at 10808.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10220, 588, True))
            Dim chartButton As HtmlButton = Me.__BuildControlbtnChart()
            parser.AddParsedSubObject(chartButton)
            ' Each button gets its own table cell through these literals.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                    "))
            Dim prevButton As HtmlButton = Me.__BuildControlbtnPrev()
            parser.AddParsedSubObject(prevButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                   "))
            Dim skipButton As HtmlButton = Me.__BuildControlbtnSkip()
            parser.AddParsedSubObject(skipButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & vbCrLf & "                                "))
            Dim saveNewButton As HtmlButton = Me.__BuildControlbtSaveNew()
            ' The hidden submit button comes just before btSave, in the same cell.
            parser.AddParsedSubObject(saveNewButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            Dim saveButton As Button = Me.__BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            ' Closes the button row, the button table and the enclosing div opened in earlier
            ' markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            ' The panel builds its content from __BuildControl__control3 through
            ' CompiledTemplateBuilder, once per page instance.
            Dim ctrl As UpdatePanel = New UpdatePanel()
            ' Stored as UpdatePanel1 so page code can call its methods or check its state.
            Me.UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%;height:100%;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlTxtFromDate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Lies outside UpdatePanel1, so a partial postback does not re-render it.
            Me.TxtFromDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "TxtFromDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px")
            ' The Mandatory class only styles the field; nothing in this builder validates it.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlTxttoDate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' The to-date twin of TxtFromDate, with the same style and class.
            Me.TxttoDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "TxttoDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlVitals() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            ' Stored as Vitals; it becomes the page's only child in __BuildControlTree.
            Me.Vitals = ctrl
            ctrl.ID = "Vitals"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' Added first so the script manager exists before the UpdateProgress and UpdatePanel
            ' that depend on it.
            Dim scriptManager As ScriptManager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " "))
            Dim loadMessage As UpdateProgress = Me.__BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadMessage)
            ' Opens the scrolling SummaryDiv that wraps the update panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "    <div id=""SummaryDiv"" style=""width:100%;box-sizing:border-box;overflow-y:auto;overflow-x:hidden;"">" & vbCrLf & "        "))
            Dim updatePanel As UpdatePanel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(updatePanel)
            ' Slice from 10808 for 1948 characters, ending at 12756.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10808, 1948, True))
            Dim fromDate As HtmlInputText = Me.__BuildControlTxtFromDate()
            parser.AddParsedSubObject(fromDate)
            ' Literal markup places the To Date caption between the two date fields.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        To Date" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        "))
            Dim toDate As HtmlInputText = Me.__BuildControlTxttoDate()
            parser.AddParsedSubObject(toDate)
            ' Slice from 12756 for 315 characters. It ends at 13071, where the render delegate's
            ' first slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12756, 315, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As ns_vitals_aspx)
            ' Culture is set up before any control is built, so anything culture-sensitive during
            ' construction sees it.
            Me.InitializeCulture()
            Dim form As HtmlForm = Me.__BuildControlVitals()
            Dim parser As IParserAccessor = __ctrl
            ' The form is the page's only parsed child, which is why the render delegate can use
            ' Controls(0).
            parser.AddParsedSubObject(form)
            ' Replaces the page's default rendering of its children with __Render__control1, which
            ' writes the outer markup itself.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page in order: resource slices, then request and session values, then the
        ''' form, then the closing body and html tags. The slices run on from 13071 without gaps:
        ''' 13071 + 2290 = 15361, then 23001, 26530, 27753, 28484 and 34646, ending at 34646 + 3665
        ''' = 38311.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 13071, 2290, True)
            ' JavaScriptStringEncode escapes quotes, backslashes and control characters so the
            ' value can sit inside a script string literal. It adds no quotes of its own, and a
            ' missing CallFrom gives an empty string.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            Me.WriteUTF8ResourceString(__w, 15361, 7640, True)
            ' Same encoding for IpNo; an absent parameter writes nothing.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            Me.WriteUTF8ResourceString(__w, 23001, 3529, True)
            ' The session value is written as-is, not encoded. A missing key writes nothing,
            ' because writing a null object produces no text.
            __w.Write(Session("HospitalTime"))
            Me.WriteUTF8ResourceString(__w, 26530, 1223, True)
            ' DateTime.Now is read separately for each write, so the two written times can differ
            ' if the clock moves between them. The text follows the writer's culture formatting.
            __w.Write(DateTime.Now)
            Me.WriteUTF8ResourceString(__w, 27753, 731, True)
            __w.Write(DateTime.Now)
            Me.WriteUTF8ResourceString(__w, 28484, 6162, True)
            ' The same session value written a second time, again without encoding.
            __w.Write(Session("HospitalTime"))
            Me.WriteUTF8ResourceString(__w, 34646, 3665, True)
            ' Controls(0) is the form added in __BuildControlTree. Adding another child ahead of
            ' it would make this render the wrong control.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The closing tags are written after the form, so the earlier resource slices must
            ' have opened the html and body elements.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the resource pointer is set and the tree is
            ' built.
            MyBase.FrameworkInitialize()
            ' Must come before the tree is built, because every resource literal created while
            ' building reads from this pointer.
            Me.SetStringResourcePointer(ns_vitals_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Adds the two shared source paths to this instance's dependencies.
            Me.AddWrappedFileDependencies(ns_vitals_aspx.__fileDependencies)
            ' Turns on request validation for Form, QueryString and Cookies. A value that looks
            ' like markup then throws HttpRequestValidationException when read, including the
            ' Request("CallFrom") and Request("IpNo") reads during rendering.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns one fixed value for the page type, the same on every instance and call.
            Return 962519191
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Hands straight to the base, which runs the page life cycle: FrameworkInitialize, the
            ' events, then rendering through the delegate set in __BuildControlTree.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
