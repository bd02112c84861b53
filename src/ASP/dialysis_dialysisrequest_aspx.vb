' Builds the control tree and custom rendering for the dialysis request page on top of
' Dialysis_DialysisRequest, whose fields each builder fills in. FrameworkInitialize points the
' page at its string resource and then calls __BuildControlTree. That builds form1, which holds a
' ScriptManager, an UpdateProgress and two UpdatePanels. The panels' templates create the
' prescription label, the patient banner, the request form inside AppSearch, the navigation
' buttons and the hidden fields. Static markup comes either from inline strings or from byte
' ranges of the shared string resource, so the resource pointer must be set before any builder
' runs. Rendering writes the head and body text from the resource, puts the HTML-encoded Module
' request value in between, and then renders form1.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Partial Public Class dialysis_dialysisrequest_aspx
        Inherits Global.Dialysis_DialysisRequest

        ''' <summary>
        ''' Shared by every instance of the class. It is False only until the first constructor has
        ''' read the string resource and the dependency list, so that work happens once and later
        ''' instances reuse the two fields below.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The page's string resource, read once. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and every offset passed to CreateResourceBasedLiteralControl
        ''' and WriteUTF8ResourceString indexes into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' The wrapped form of the two dependency paths. Each instance registers it again in
        ''' FrameworkInitialize through AddWrappedFileDependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every instance, ahead of the shared check, so each page knows its own path
            ' even when the shared fields are already filled.
            Me.AppRelativeVirtualPath = "~/Dialysis/DialysisRequest.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In VB the bound is the highest index, so dependencies(1) is an array of two
                ' elements, indices 0 and 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/Dialysis/DialysisRequest.aspx"
                dependencies(1) = "~/Dialysis/DialysisRequest.aspx.vb"
                ' Only this wrapped form is kept. The raw string array is discarded once the
                ' constructor returns.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set last, after both shared fields hold values, so a later instance that sees
                ' True can use them.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not bound by their names. The base
        ''' class must attach its page event handlers explicitly, for example with Handles clauses,
        ''' or they never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ' The field is assigned before anything else, so code in the base class can reach
            ' ScriptManager1 by the time the tree exists.
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal container As Control)
            ' The container is whatever the UpdateProgress passes when it instantiates its
            ' ProgressTemplate. The literal is added to that container, not to the page.
            Dim parser As IParserAccessor = CType(container, IParserAccessor)
            ' Static progress markup. Because it is a plain LiteralControl, nothing inside it can
            ' be reached from server code.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            Me.updateProgress1 = ctrl
            ' The template is not built here. CompiledTemplateBuilder calls
            ' __BuildControl__control2 with a fresh container each time the UpdateProgress
            ' instantiates it, and the UpdateProgress shows that content while an async postback
            ' is running.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "updateProgress1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPresc() As HtmlGenericControl
            ' HtmlGenericControl writes whatever tag name it is given, so this renders as a label
            ' element that server code can address as lblPresc.
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblPresc = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblPresc"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "pcount")
            ' The label is absolutely positioned at top 40px, right 50px, with z-index 100. It
            ' therefore floats over the page instead of taking part in the normal flow.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 0px; right: 50px;" & vbCrLf & "                    text-align: center; cursor: pointer; position: absolute; font-size: 14px; top: 40px;" & vbCrLf & "                    z-index: 100; border: 1px solid rgb(121, 79, 79); color: white; width: 177px;" & vbCrLf & "                    height: 20px;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The label starts with only whitespace and two non-breaking spaces. Any visible text
            ' has to be set on lblPresc at run time.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp; &nbsp;" & vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPrescDateDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.PrescDateDiv = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "PrescDateDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            ' The div starts hidden with display: none. Its content is the 642-byte resource chunk
            ' added below.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The two numbers are a byte offset and a length into the page's string resource, which
            ' holds Dialysis/DialysisRequest.aspx as it is. This chunk covers bytes 4972 to 5613.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4972, 642, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal container As Control)
            ' Builds updatepanel1's ContentTemplate into the container the panel supplies. The
            ' outer div with class pcount is literal text, so only lblPresc and PrescDateDiv
            ' inside it are server controls.
            Dim parser As IParserAccessor = CType(container, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div style="""" class=""pcount LGBorder LGShadow"">" & vbCrLf & "                "))
            Dim prescLabel As HtmlGenericControl = Me.__BuildControllblPresc()
            parser.AddParsedSubObject(prescLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
            ' The label is built before the div, so it comes before PrescDateDiv in both the
            ' control collection and the rendered markup.
            Dim prescDiv As HtmlGenericControl = Me.__BuildControlPrescDateDiv()
            parser.AddParsedSubObject(prescDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdatepanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.updatepanel1 = ctrl
            ' updatepanel1 sets no triggers and keeps the default UpdateMode of Always. Its
            ' content is therefore re-rendered on every async postback, including the one that
            ' btnLoad raises for updatepanel2.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "updatepanel1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblid() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            ' Unlike lblPresc and PatientInfo, the four banner labels do not set TemplateControl.
            ' Only their field, ID and attributes are assigned.
            Me.lblid = ctrl
            ctrl.ID = "lblid"
            ' The id and name labels differ only in CSS class (BlueRoundBox and RedRoundBox).
            ' lblAge and lbladd carry no class at all.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "BlueRoundBox")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The label starts with whitespace only, so it renders empty until server code sets
            ' its content.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblname() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblname = ctrl
            ctrl.ID = "lblname"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "RedRoundBox")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblAge() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblAge = ctrl
            ctrl.ID = "lblAge"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllbladd() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lbladd = ctrl
            ctrl.ID = "lbladd"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPatientInfo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.PatientInfo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "PatientInfo"
            ' The style attribute is set to an empty string, so the div renders with an empty
            ' style attribute and no inline styling of its own.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' divPantientInfoTop is plain markup with no runat, so server code cannot reach it. It
            ' shifts the four labels to start at 33% of the width.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""divPantientInfoTop"" style=""position: relative; z-index: 30; font-size: 14px;" & vbCrLf & "                        display: block; left: 33%;"">" & vbCrLf & "                        "))
            Dim idLabel As HtmlGenericControl = Me.__BuildControllblid()
            parser.AddParsedSubObject(idLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;" & vbCrLf & "                        "))
            Dim nameLabel As HtmlGenericControl = Me.__BuildControllblname()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;" & vbCrLf & "                        "))
            Dim ageLabel As HtmlGenericControl = Me.__BuildControllblAge()
            parser.AddParsedSubObject(ageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        &nbsp;" & vbCrLf & "                        "))
            Dim addressLabel As HtmlGenericControl = Me.__BuildControllbladd()
            parser.AddParsedSubObject(addressLabel)
            ' This literal closes the inner divPantientInfoTop. PatientInfo renders its own
            ' closing tag after its children.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_StartDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_StartDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' An empty value still switches on the boolean readonly attribute, so the field cannot
            ' be typed into. Unlike a disabled field, a readonly field is still submitted with the
            ' form.
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "")
            ctrl.ID = "txt_StartDate"
            ' Clicking the field runs the page script InitialiseDate(). Because the box is
            ' readonly, that script is the only client-side way shown here to change its value.
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "InitialiseDate();")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_frequency() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_frequency = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px")
            ctrl.ID = "txt_frequency"
            ' The class list combines Mandatory with clstext. txt_dialysisType and
            ' txt_dialysateType use the same pair.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clstext")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_dryweight() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_dryweight = ctrl
            ctrl.ID = "txt_dryweight"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px; text-align: right")
            ' MaxLength renders as the maxlength attribute, so the browser accepts at most 6
            ' characters. For example, 100.25 uses all six.
            ctrl.MaxLength = 6
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_dialysisType() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_dialysisType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px")
            ctrl.ID = "txt_dialysisType"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clstext")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_dialysateType() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_dialysateType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px")
            ctrl.ID = "txt_dialysateType"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clstext")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_duration() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_duration = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txt_duration"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' The style string keeps a line break and indentation between its two declarations.
            ' CSS treats that as whitespace, so width and text-align both apply.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px;" & vbCrLf & "                                                                    text-align: right")
            ' Three characters at most, so whole numbers from 0 to 999 fit. The field has no
            ' keypress filter, unlike the dosage and rate fields.
            ctrl.MaxLength = 3
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkHeparinYes() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            Me.chkHeparinYes = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ' Unlike the four serology checkboxes, this checkbox has no chkclass class. Scripts
            ' that select by that class do not pick it up.
            ctrl.ID = "chkHeparinYes"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_AntiCoag() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_AntiCoag = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txt_AntiCoag"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "clstext")
            ' The width is a percentage, so this field scales with its container, while most other
            ' inputs use fixed pixel widths.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_AntiCoagType() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_AntiCoagType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txt_AntiCoagType"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "clstext")
            ' Disabled inputs are not sent by the browser. While it stays disabled, a postback
            ' carries no value for txt_AntiCoagType and the server keeps whatever the control
            ' already held.
            ctrl.Disabled = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_Dosage() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_Dosage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' In an inline handler, returning false cancels the keystroke. numDotOnly's result
            ' therefore decides which keys reach the field, and the 5-character limit below
            ' applies on top.
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event);")
            ctrl.ID = "txt_Dosage"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px;")
            ctrl.MaxLength = 5
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_Infusion() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_Infusion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txt_Infusion"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event);")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px;")
            ' Same keypress filter as the dosage field but one character shorter: four characters,
            ' for example 12.5 or 1500.
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_bloodflowrate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_bloodflowrate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' Blood and dialysate flow rates share the same filter and the same four-character
            ' limit, so a value such as 10000 cannot be entered.
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event);")
            ctrl.ID = "txt_bloodflowrate"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px;")
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_dialysateflowrate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txt_dialysateflowrate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event);")
            ctrl.ID = "txt_dialysateflowrate"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 120px;")
            ctrl.MaxLength = 4
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkHBV() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            Me.chkHBV = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkHBV"
            ' chkclass appears on exactly four checkboxes here: chkHBV, chkHCV, chkHIV and
            ' chkHBsAb.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtHbsAgDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txtHbsAgDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txtHbsAgDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "dateclass")
            ' Like the other three date boxes, this one starts disabled, so it is not submitted
            ' until client script enables it.
            ctrl.Disabled = True
            ' data-for holds the ID of the checkbox built just before this box. That pairs each
            ' date box with its checkbox: HBsAg with chkHBV, HCV with chkHCV, HIV with chkHIV and
            ' HBsAb with chkHBsAb.
            CType(ctrl, IAttributeAccessor).SetAttribute("data-for", "chkHBV")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkHCV() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            Me.chkHCV = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkHCV"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxthcvDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txthcvDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txthcvDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "dateclass")
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("data-for", "chkHCV")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkHIV() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            Me.chkHIV = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkHIV"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtHivDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txtHivDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txtHivDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "dateclass")
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("data-for", "chkHIV")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkHBsAb() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            Me.chkHBsAb = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkHBsAb"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtHbsAbDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Me.txtHbsAbDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ctrl.ID = "txtHbsAbDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 150px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "dateclass")
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("data-for", "chkHBsAb")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            ' Value is what the form posts and SelectedValue returns; Text is what the user sees.
            ' Choosing Normal therefore posts "N".
            item.Value = "N"
            item.Text = "Normal"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As New ListItem()
            item.Value = "C"
            item.Text = "Chronic"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As New ListItem()
            item.Value = "A"
            item.Text = "Acute"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal items As ListItemCollection)
            Dim normalItem As ListItem = Me.__BuildControl__control6()
            items.Add(normalItem)
            Dim chronicItem As ListItem = Me.__BuildControl__control7()
            items.Add(chronicItem)
            Dim acuteItem As ListItem = Me.__BuildControl__control8()
            items.Add(acuteItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlPatStatus() As DropDownList
            Dim ctrl As New DropDownList()
            Me.ddlPatStatus = ctrl
            ' ApplyStyleSheetSkin runs before ID and Style are set, so the explicit settings that
            ' follow override any values from the page's style sheet theme.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlPatStatus"
            ' Style is set as a raw attribute through IAttributeAccessor, not through the
            ' control's typed style properties. The width of 158px therefore goes out as written.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 158px;")
            Me.__BuildControl__control5(ctrl.Items)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarks() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            Me.txtRemarks = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "multy")
            ' The Name assignment comes before ID in this builder.
            ctrl.Name = "Remark"
            ' The width is 100% with box-sizing border-box, so padding and border stay inside the
            ' width. resize: none keeps the user from dragging the box larger.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box;" & vbCrLf & "                                                                    resize: none; font-size: 14px;")
            ctrl.ID = "txtRemarks"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Remarks")
            ' The maxlength attribute on a textarea is enforced by the browser as the user types,
            ' capping remarks at 2500 characters. Nothing in this file checks the length on the
            ' server.
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2500")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkcommorbidities() As CheckBoxList
            Dim ctrl As New CheckBoxList()
            Me.chkcommorbidities = ctrl
            ' The skin is applied before RepeatDirection and CssClass are set, so those two
            ' explicit values win over the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkcommorbidities"
            ' No items are added here, so the list renders empty until items are put into
            ' chkcommorbidities at run time. Vertical places each item in its own row.
            ctrl.RepeatDirection = Global.System.Web.UI.WebControls.RepeatDirection.Vertical
            ctrl.CssClass = "chkChoice"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 120px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDialysateType() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDialysateType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDialysateType"
            ' Each hidden field starts empty. On postback it takes whatever value the client sent,
            ' so these fields carry values between client script and server code.
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDialysisType() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDialysisType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDialysisType"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidAnticoagulant() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidAnticoagulant = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAnticoagulant"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidAntiCoagType() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidAntiCoagType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAntiCoagType"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDialFrequency() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDialFrequency = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDialFrequency"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDPSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDPSlno = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDPSlno"
            ctrl.Value = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' AppSearch interleaves static markup chunks from the string resource with the input
        ''' controls, in page order. Each chunk is the markup between two server controls: 6846 + 215 =
        ''' 7061 is where txt_StartDate starts, and its tag ends at 7243. Adding or removing text in
        ''' the .aspx therefore shifts every later offset.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAppSearch() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.AppSearch = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "AppSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: block; height: 92%; box-sizing: border-box;" & vbCrLf & "                                    width: 100%")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The first chunk, bytes 6846 to 7060, is the markup inside AppSearch before the
            ' start-date input.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6846, 215, True))
            Dim startDate As HtmlInputText = Me.__BuildControltxt_StartDate()
            parser.AddParsedSubObject(startDate)
            ' This chunk runs from 7243 to 7487. The frequency input's tag then fills 7488 to 7640
            ' (153 bytes), and the next chunk resumes at 7641.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7243, 245, True))
            Dim frequency As HtmlInputText = Me.__BuildControltxt_frequency()
            parser.AddParsedSubObject(frequency)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7641, 246, True))
            Dim dryWeight As HtmlInputText = Me.__BuildControltxt_dryweight()
            parser.AddParsedSubObject(dryWeight)
            ' 7641 + 246 = 7887, so the dry-weight tag fills 7887 to 8064 (178 bytes) before this
            ' chunk starts at 8065.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8065, 253, True))
            Dim dialysisType As HtmlInputText = Me.__BuildControltxt_dialysisType()
            parser.AddParsedSubObject(dialysisType)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8474, 250, True))
            Dim dialysateType As HtmlInputText = Me.__BuildControltxt_dialysateType()
            parser.AddParsedSubObject(dialysateType)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8881, 305, True))
            Dim duration As HtmlInputText = Me.__BuildControltxt_duration()
            parser.AddParsedSubObject(duration)
            ' The duration chunk ends at 9668. The heparin checkbox's tag then fills 9669 to 9727
            ' before the next chunk begins at 9728.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9413, 256, True))
            Dim heparin As HtmlInputCheckBox = Me.__BuildControlchkHeparinYes()
            parser.AddParsedSubObject(heparin)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9728, 249, True))
            Dim antiCoag As HtmlInputText = Me.__BuildControltxt_AntiCoag()
            parser.AddParsedSubObject(antiCoag)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10118, 255, True))
            Dim antiCoagType As HtmlInputText = Me.__BuildControltxt_AntiCoagType()
            parser.AddParsedSubObject(antiCoagType)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10527, 242, True))
            Dim dosage As HtmlInputText = Me.__BuildControltxt_Dosage()
            parser.AddParsedSubObject(dosage)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10947, 244, True))
            Dim infusion As HtmlInputText = Me.__BuildControltxt_Infusion()
            parser.AddParsedSubObject(infusion)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11371, 251, True))
            Dim bloodFlowRate As HtmlInputText = Me.__BuildControltxt_bloodflowrate()
            parser.AddParsedSubObject(bloodFlowRate)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11807, 255, True))
            Dim dialysateFlowRate As HtmlInputText = Me.__BuildControltxt_dialysateflowrate()
            parser.AddParsedSubObject(dialysateFlowRate)
            ' 12251 + 249 = 12500. The chkHBV tag therefore takes bytes 12500 to 12568 (69 bytes),
            ' and the next chunk starts at 12569.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12251, 249, True))
            Dim hbv As HtmlInputCheckBox = Me.__BuildControlchkHBV()
            parser.AddParsedSubObject(hbv)
            ' The serology rows use short chunks (151, 71, 122, 73, 126 bytes) because each
            ' checkbox and its date box sit close together in the markup.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12569, 151, True))
            Dim hbsAgDate As HtmlInputText = Me.__BuildControltxtHbsAgDate()
            parser.AddParsedSubObject(hbsAgDate)
            ' The chunk between a date box and the next checkbox is only 71 bytes, from 12892 to
            ' 12962.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12892, 71, True))
            Dim hcv As HtmlInputCheckBox = Me.__BuildControlchkHCV()
            parser.AddParsedSubObject(hcv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13032, 151, True))
            Dim hcvDate As HtmlInputText = Me.__BuildControltxthcvDate()
            parser.AddParsedSubObject(hcvDate)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13353, 71, True))
            Dim hiv As HtmlInputCheckBox = Me.__BuildControlchkHIV()
            parser.AddParsedSubObject(hiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13493, 122, True))
            Dim hivDate As HtmlInputText = Me.__BuildControltxtHivDate()
            parser.AddParsedSubObject(hivDate)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13785, 73, True))
            Dim hbsAb As HtmlInputCheckBox = Me.__BuildControlchkHBsAb()
            parser.AddParsedSubObject(hbsAb)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13929, 126, True))
            Dim hbsAbDate As HtmlInputText = Me.__BuildControltxtHbsAbDate()
            parser.AddParsedSubObject(hbsAbDate)
            ' This chunk runs from 14229 to 14479, the markup between the last date box and the
            ' status drop-down.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14229, 251, True))
            Dim patStatus As DropDownList = Me.__BuildControlddlPatStatus()
            parser.AddParsedSubObject(patStatus)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14820, 165, True))
            Dim remarks As HtmlTextArea = Me.__BuildControltxtRemarks()
            parser.AddParsedSubObject(remarks)
            ' 408 bytes, from 15248 to 15655: the markup between the remarks textarea and the
            ' comorbidity list.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15248, 408, True))
            Dim commorbidities As CheckBoxList = Me.__BuildControlchkcommorbidities()
            parser.AddParsedSubObject(commorbidities)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15870, 91, True))
            Dim dialysateTypeHidden As HtmlInputHidden = Me.__BuildControlhidDialysateType()
            parser.AddParsedSubObject(dialysateTypeHidden)
            ' The gaps between the six hidden fields hold whitespace only, so they are inline
            ' strings rather than resource ranges. Moving these fields does not shift any offset.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim dialysisTypeHidden As HtmlInputHidden = Me.__BuildControlhidDialysisType()
            parser.AddParsedSubObject(dialysisTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim anticoagulantHidden As HtmlInputHidden = Me.__BuildControlhidAnticoagulant()
            parser.AddParsedSubObject(anticoagulantHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim antiCoagTypeHidden As HtmlInputHidden = Me.__BuildControlhidAntiCoagType()
            parser.AddParsedSubObject(antiCoagTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim frequencyHidden As HtmlInputHidden = Me.__BuildControlhidDialFrequency()
            parser.AddParsedSubObject(frequencyHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Dim dpSlnoHidden As HtmlInputHidden = Me.__BuildControlhidDPSlno()
            parser.AddParsedSubObject(dpSlnoHidden)
            ' From the end of hidDPSlno to AppSearch's closing tag.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16631, 21, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrev() As HtmlButton
            Dim ctrl As New HtmlButton()
            Me.btnPrev = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnPrev"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The button's content is the literal text with its keyboard hint. Nothing in this
            ' file binds the Alt+Z key.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Go to Previous [Alt+Z]"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSkip() As HtmlButton
            Dim ctrl As New HtmlButton()
            Me.btnSkip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnSkip"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Skip to Next [Alt+X]"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnNew() As Button
            ' A WebControls Button renders as a submit button. It sits inside updatepanel2, whose
            ' ChildrenAsTriggers defaults to True, so clicking it causes an async postback of that
            ' panel.
            Dim ctrl As New Button()
            Me.btnNew = ctrl
            ctrl.TemplateControl = Me
            ' The skin is applied before the properties below, so Text and CssClass override
            ' whatever the skin sets.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnNew"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: normal; width: 133px")
            ' The name attribute is set by hand. It is the same string as the ID.
            CType(ctrl, IAttributeAccessor).SetAttribute("name", "btnNew")
            ctrl.Text = "New Request [Alt+N]"
            ctrl.CssClass = "NewButton"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            Me.btSave = ctrl
            ctrl.TemplateControl = Me
            ' type="button" means the input does not submit the form by itself, unlike btnNew. Any
            ' postback from btSave has to be started by script.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btSave"
            ' btSave and btnLoad both carry autofocus. btnLoad is hidden, so btSave is the one the
            ' user sees.
            CType(ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
            ctrl.Name = "btSave"
            ' Value is the caption shown on the button.
            ctrl.Value = "Save [Alt+S]"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 30px; width: 120px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnLoad() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            Me.btnLoad = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnLoad"
            CType(ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
            ctrl.Name = "btnLoad"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ' btnLoad is hidden with display: none. Its ServerClick event is still registered as
            ' updatepanel2's async trigger, so it must stay in the tree even though users never
            ' see it.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdndpSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' hdndpSlno is a separate control from hidDPSlno inside AppSearch. The two hold
            ' independent values even though their names look alike.
            Me.hdndpSlno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndpSlno"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnopnkey() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnopnkey = ctrl
            ' The hidden fields built after btnLoad live directly in updatepanel2's template,
            ' outside AppSearch. They set TemplateControl, while the six hidden fields inside
            ' AppSearch do not.
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnopnkey"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidVscslno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidVscslno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidVscslno"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDocode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDocode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDocode"
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidPhysioCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidPhysioCode = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hidPhysioCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidRequestOPIP() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidRequestOPIP = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hidRequestOPIP"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal container As Control)
            ' Builds updatepanel2's content in this order: the patient banner, the AppSearch form,
            ' the five buttons, six hidden fields, then the save and error message divs.
            Dim parser As IParserAccessor = CType(container, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Dim patientInfoDiv As HtmlGenericControl = Me.__BuildControlPatientInfo()
            parser.AddParsedSubObject(patientInfoDiv)
            ' The markup between PatientInfo and AppSearch, then between AppSearch and btnPrev.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6681, 21, True))
            Dim searchDiv As HtmlGenericControl = Me.__BuildControlAppSearch()
            parser.AddParsedSubObject(searchDiv)
            ' AppSearch's last chunk ends at 16631 + 21 - 1 = 16651. The six bytes 16652 to 16657
            ' are the closing tag AppSearch renders itself, and this 100-byte chunk runs from
            ' 16658 to 16757.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16658, 100, True))
            Dim prevButton As HtmlButton = Me.__BuildControlbtnPrev()
            parser.AddParsedSubObject(prevButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim skipButton As HtmlButton = Me.__BuildControlbtnSkip()
            parser.AddParsedSubObject(skipButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim newButton As Button = Me.__BuildControlbtnNew()
            parser.AddParsedSubObject(newButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim saveButton As HtmlInputButton = Me.__BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim loadButton As HtmlInputButton = Me.__BuildControlbtnLoad()
            parser.AddParsedSubObject(loadButton)
            ' The </div> here closes a div opened in earlier markup, not one of the server
            ' controls. The six hidden fields that follow sit outside it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    " & vbCrLf & "                        "))
            Dim dpSlnoHidden As HtmlInputHidden = Me.__BuildControlhdndpSlno()
            parser.AddParsedSubObject(dpSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim opnKeyHidden As HtmlInputHidden = Me.__BuildControlhdnopnkey()
            parser.AddParsedSubObject(opnKeyHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim vscSlnoHidden As HtmlInputHidden = Me.__BuildControlhidVscslno()
            parser.AddParsedSubObject(vscSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim doctorCodeHidden As HtmlInputHidden = Me.__BuildControlhidDocode()
            parser.AddParsedSubObject(doctorCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim physioCodeHidden As HtmlInputHidden = Me.__BuildControlhidPhysioCode()
            parser.AddParsedSubObject(physioCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim requestOpIpHidden As HtmlInputHidden = Me.__BuildControlhidRequestOPIP()
            parser.AddParsedSubObject(requestOpIpHidden)
            ' divSaveMessage and divErrorMessage are plain markup with no runat, so server code
            ' cannot reach them. They are re-rendered with the panel on each async postback.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div id=""divSaveMessage"" style="""">" & vbCrLf & "                    Data Saved." & vbCrLf & "                </div>" & vbCrLf & "                <div id=""divErrorMessage"" style="""">" & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' The ControlID is resolved from the UpdatePanel's position in the tree. EventName
            ' must match an event btnLoad actually has, which for HtmlInputButton is ServerClick.
            trigger.ControlID = "btnLoad"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal triggers As UpdatePanelTriggerCollection)
            ' btnLoad is the only explicit trigger. Any other postback from inside the panel
            ' refreshes it through ChildrenAsTriggers instead.
            Dim loadTrigger As AsyncPostBackTrigger = Me.__BuildControl__control10()
            triggers.Add(loadTrigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdatepanel2() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.updatepanel2 = ctrl
            ' The template is assigned before the triggers are added. Both only describe the
            ' panel; the content is instantiated later, when the panel builds its children.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            ctrl.ID = "updatepanel2"
            Me.__BuildControl__control9(ctrl.Triggers)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is added to form1 before the UpdateProgress and both UpdatePanels.
            ' Those controls need a ScriptManager on the page to work.
            Dim scriptManager As ScriptManager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim progress As UpdateProgress = Me.__BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' updatepanel1 comes before updatepanel2 in the form, so the prescription label
            ' renders before the patient banner and request form.
            Dim firstPanel As UpdatePanel = Me.__BuildControlupdatepanel1()
            parser.AddParsedSubObject(firstPanel)
            ' The markup between the two UpdatePanels.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5698, 133, True))
            Dim secondPanel As UpdatePanel = Me.__BuildControlupdatepanel2()
            parser.AddParsedSubObject(secondPanel)
            ' The trailing literal closes two divs opened in the resource markup before form1.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As dialysis_dialysisrequest_aspx)
            ' InitializeCulture runs before any control is built, so the request culture is in
            ' place for everything that follows.
            Me.InitializeCulture()
            Dim form As HtmlForm = Me.__BuildControlform1()
            Dim parser As IParserAccessor = CType(page, IParserAccessor)
            ' form1 is the only child added to the page. The render method depends on this when it
            ' reads Controls(0).
            parser.AddParsedSubObject(form)
            ' With a render delegate set, the page does not render its children in turn. It calls
            ' __Render__control1, which writes the static text and places form1 itself.
            page.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The head up to Request("Module"): bytes 135 to 266 of the .aspx.
            Me.WriteUTF8ResourceString(__w, 135, 132, True)
            ' 135 + 132 = 267, and the next chunk starts at 290. Bytes 267 to 289 (23 bytes) are
            ' therefore skipped, and the encoded Module value is written in their place. For
            ' example, a Module value of A&B is written as A&amp;B. When Module is absent,
            ' HtmlEncode gets Nothing and nothing is written.
            __w.Write(HttpUtility.HtmlEncode(Request("Module")))
            ' The rest of the head and the body, up to form1.
            Me.WriteUTF8ResourceString(__w, 290, 3645, True)
            ' Controls(0) is form1. 290 + 3645 = 3935, so the form's output follows resource byte
            ' 3934.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The closing body and html tags are written as a plain string after the form, not
            ' taken from the resource.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization must run first. Only then are the string resource and the
            ' control tree set up.
            MyBase.FrameworkInitialize()
            ' The pointer has to be set before __BuildControlTree, because the builders call
            ' CreateResourceBasedLiteralControl with offsets into this resource. Offset 0 means
            ' those offsets count from the start of the resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' The dependencies read once in the constructor are added to every instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput marks the request collections to be checked when they are read. The
            ' Request("Module") read happens later, during rendering, so that value goes through
            ' validation.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed integer, so every instance of this page reports the same value.
            Return 544149798
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Passes the request to the base class unchanged; the page's whole lifecycle runs
            ' there.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
