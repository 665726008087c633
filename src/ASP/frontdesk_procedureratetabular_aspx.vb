' Builds the server-side control tree for the procedure-rate page and registers the page's markup
' and code-behind files as its dependencies. FrameworkInitialize points the page at a shared
' string resource and then calls __BuildControlTree. That method nests the form, script manager,
' progress indicator, update panel and footer by calling one builder function per control. Each
' builder creates its control, stores it in the matching field inherited from
' FrontDesk_ProcedureRateTabular, sets its attributes and returns it so the caller can add it to
' its parent. Static markup between the controls comes either from literal strings or from
' contiguous offset and length slices of that shared resource.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class that inherits the event logic from FrontDesk_ProcedureRateTabular and supplies
    ''' only the layout, so the code-behind can reach every control through the fields assigned
    ''' here.
    ''' </summary>
    Public Class frontdesk_procedureratetabular_aspx
        Inherits Global.FrontDesk_ProcedureRateTabular

        ''' <summary>
        ''' Shared across all instances of the page: set to True once the first instance has loaded
        ''' the string resource and the dependency list, so later instances skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the resource read by the first constructor; FrameworkInitialize later passes it to
        ''' SetStringResourcePointer, and every CreateResourceBasedLiteralControl call reads its
        ''' markup slices from it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped list of the markup and code-behind paths, built once and attached to each
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' The virtual path is set on every instance, but the resource and dependency setup runs
        ''' only on the first one. The constructor runs before FrameworkInitialize, so
        ''' __stringResource is already filled when the tree is built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/FrontDesk/ProcedureRateTabular.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Upper bound 1 gives a two-element array: index 0 is the .aspx markup and index 1
                ' is its .vb code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/FrontDesk/ProcedureRateTabular.aspx"
                dependencies(1) = "~/FrontDesk/ProcedureRateTabular.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means the page does not auto-wire handlers by method name, such as
        ''' Page_Load, so the base class must attach its handlers explicitly, for example with
        ''' Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Creates the ScriptManager. The UpdatePanel and UpdateProgress below depend on it, so it
        ''' is added to the form before either of them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManger1() As ScriptManager
            Dim ctrl As ScriptManager
            ctrl = New ScriptManager()
            Me.ScriptManger1 = ctrl
            ctrl.ID = "ScriptManger1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Template body for the progress indicator: static markup only, holding the "Processing..
        ''' Please Wait..." box, shown while an asynchronous postback is running.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgess1() As UpdateProgress
            Dim ctrl As UpdateProgress
            ctrl = New UpdateProgress()
            Me.UpdateProgess1 = ctrl
            ' The template is built lazily through a delegate, so the wait message is created only
            ' when UpdateProgress instantiates its template.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "UpdateProgess1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Free-text procedure-name input. The browser limits its value to 100 characters through
        ''' MaxLength, and it starts empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPocedure() As HtmlInputText
            Dim ctrl As HtmlInputText
            ctrl = New HtmlInputText()
            Me.txtPocedure = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_single")
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Procedure Name")
            ctrl.Name = "txtPocedure"
            ctrl.ID = "txtPocedure"
            ctrl.Value = ""
            ctrl.MaxLength = 100
            Return ctrl
        End Function

        ''' <summary>
        ''' Category drop-down, created empty; its options must be filled by the code-behind.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbCategory() As HtmlSelect
            Dim ctrl As HtmlSelect
            ctrl = New HtmlSelect()
            Me.cmbCategory = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_single2")
            ctrl.ID = "cmbCategory"
            ctrl.Name = "cmbCategory"
            Return ctrl
        End Function

        ''' <summary>
        ''' Outpatient/inpatient choice: chkOP and chkIP share the Name "chkIPOP", so the browser
        ''' treats them as one radio group and posts only the checked one's value ("O" or "I").
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkOP() As HtmlInputRadioButton
            Dim ctrl As HtmlInputRadioButton
            ctrl = New HtmlInputRadioButton()
            Me.chkOP = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            ctrl.ID = "chkOP"
            ctrl.Name = "chkIPOP"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            ' "O" is the default selection, so a first request with no user choice submits
            ' chkIPOP=O.
            ctrl.Checked = True
            ctrl.Value = "O"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second member of the "chkIPOP" group; unchecked by default and posts "I" when chosen.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkIP() As HtmlInputRadioButton
            Dim ctrl As HtmlInputRadioButton
            ctrl = New HtmlInputRadioButton()
            Me.chkIP = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
            ctrl.ID = "chkIP"
            ctrl.Name = "chkIPOP"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            ctrl.Value = "I"
            Return ctrl
        End Function

        ''' <summary>
        ''' Server CheckBox that controls the scheme filter. AutoPostBack makes each toggle submit
        ''' the form, so server code can react, for example by showing divScheme.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkScheme() As CheckBox
            Dim ctrl As CheckBox
            ctrl = New CheckBox()
            Me.chkScheme = ctrl
            ' The skin is applied before the properties below, so the ID and AutoPostBack values
            ' set here take precedence over any skin setting.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkScheme"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbScheme() As HtmlSelect
            Dim ctrl As HtmlSelect
            ctrl = New HtmlSelect()
            Me.cmbScheme = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_single2")
            ctrl.ID = "cmbScheme"
            ctrl.Name = "cmbScheme"
            Return ctrl
        End Function

        ''' <summary>
        ''' Wraps the scheme drop-down with its label. The inline display: none keeps it hidden
        ''' until something changes that style, with chkScheme's postback as the visible trigger.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivScheme() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl
            ctrl = New HtmlGenericControl("div")
            Me.divScheme = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_div")
            ctrl.ID = "divScheme"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Dim schemeSelect As HtmlSelect
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <p>" & vbCrLf & "                                Scheme</p>" & vbCrLf & "                            "))
            ' The select is built after the label literal and added after it, so "Scheme" renders
            ' above the drop-down.
            schemeSelect = Me.__BuildControlcmbScheme()
            parser.AddParsedSubObject(schemeSelect)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Submit button that starts the search. Its Click event is also registered below as an
        ''' asynchronous trigger for UpdatePanel1, so a search refreshes only the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnProcedureSearch() As Button
            Dim ctrl As Button
            ctrl = New Button()
            Me.btnProcedureSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnProcedureSearch"
            ctrl.AccessKey = "R"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Search[Alt+R]"
            ctrl.ToolTip = "Search Procedure"
            ' UseSubmitBehavior True renders a real submit input, so pressing Enter in the form
            ' can also trigger this button.
            ctrl.UseSubmitBehavior = True
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px;" & vbCrLf & "                                height: 30px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Client-side button (type "button"), so it submits nothing by itself. Its ServerClick is
        ''' listed as an UpdatePanel1 trigger, so a server-side clear also refreshes the panel
        ''' asynchronously.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As HtmlInputButton
            Dim ctrl As HtmlInputButton
            ctrl = New HtmlInputButton()
            Me.btnClear = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnClear"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;" & vbCrLf & "                                height: 30px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click for Clear")
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
            ctrl.Value = "Clear[Alt+C]"
            Return ctrl
        End Function

        ''' <summary>
        ''' Filter check boxes (lab, radiology, registration and consultation, doctor procedure,
        ''' others) are plain HTML inputs; each posts its Name only when checked, so an unchecked
        ''' box is simply absent from the form data.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkLab() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox
            ctrl = New HtmlInputCheckBox()
            Me.chkLab = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkLab"
            ctrl.Name = "chkLab"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkRadiology() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox
            ctrl = New HtmlInputCheckBox()
            Me.chkRadiology = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkRadiology"
            ctrl.Name = "chkRadiology"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkRegANDCon() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox
            ctrl = New HtmlInputCheckBox()
            Me.chkRegANDCon = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkRegANDCon"
            ctrl.Name = "chkRegANDCon"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkDocProcedure() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox
            ctrl = New HtmlInputCheckBox()
            Me.chkDocProcedure = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkDocProcedure"
            ctrl.Name = "chkDocProcedure"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkOthers() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox
            ctrl = New HtmlInputCheckBox()
            Me.chkOthers = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkOthers"
            ctrl.Name = "chkOthers"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "X")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field that starts empty and carries a height value between the browser and the
        ''' server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidHeight() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden
            ctrl = New HtmlInputHidden()
            Me.hidHeight = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidHeight"
            ctrl.Value = ""
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field with no initial value; it is posted back like the other hidden inputs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhiddecimalcount() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden
            ctrl = New HtmlInputHidden()
            Me.hiddecimalcount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hiddecimalcount"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden holders for the IP/OP choice and the scheme, so those values can travel with a
        ''' postback separately from the visible controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIpOp() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden
            ctrl = New HtmlInputHidden()
            Me.hdnIpOp = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnIpOp"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnScheme() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden
            ctrl = New HtmlInputHidden()
            Me.hdnScheme = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnScheme"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the search panel: it alternates static markup with each input in document order,
        ''' and that order of AddParsedSubObject calls is exactly the render order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPatientSearch() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl
            ctrl = New HtmlGenericControl("div")
            Me.PatientSearch = ctrl
            ' TemplateControl is set because this div is created inside the UpdatePanel's content
            ' template and must resolve against this page.
            ctrl.TemplateControl = Me
            ctrl.ID = "PatientSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box;" & vbCrLf & "                    height: 95px; padding: 8px; margin-top: -6px;")
            Dim procedureText As HtmlInputText
            Dim radiologyCheck, regConCheck, docProcedureCheck, othersCheck As HtmlInputCheckBox
            Dim heightHidden, decimalHidden, ipOpHidden, schemeHidden As HtmlInputHidden
            Dim categorySelect As HtmlSelect
            Dim opRadio, ipRadio As HtmlInputRadioButton
            Dim schemeCheck As CheckBox
            Dim schemeDiv As HtmlGenericControl
            Dim searchButton As Button
            Dim clearButton As HtmlInputButton
            Dim labCheck As HtmlInputCheckBox
            Dim parser As IParserAccessor = ctrl
            ' Resource slices are contiguous: 0+333 = 333 starts the next slice, then 333+388 =
            ' 721, 721+329 = 1050, 1050+329 = 1379, and so on up to 4844+4183 = 9027. Changing a
            ' length without shifting every later offset would misalign the markup.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 333, True))
            procedureText = Me.__BuildControltxtPocedure()
            parser.AddParsedSubObject(procedureText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""input_div"">" & vbCrLf & "                            <p>" & vbCrLf & "                                Category</p>" & vbCrLf & "                            "))
            categorySelect = Me.__BuildControlcmbCategory()
            parser.AddParsedSubObject(categorySelect)
            ' The markup after the category select comes from the resource slice that starts at
            ' 333, exactly where the previous 333-character slice ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(333, 388, True))
            opRadio = Me.__BuildControlchkOP()
            parser.AddParsedSubObject(opRadio)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(721, 329, True))
            ipRadio = Me.__BuildControlchkIP()
            parser.AddParsedSubObject(ipRadio)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1050, 329, True))
            schemeCheck = Me.__BuildControlchkScheme()
            parser.AddParsedSubObject(schemeCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1379, 393, True))
            schemeDiv = Me.__BuildControldivScheme()
            parser.AddParsedSubObject(schemeDiv)
            ' Inline literal for the button cell. Its width: 21% !important overrides the
            ' input_div class width, making room for both buttons.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""input_div"" style=""width:21% !important;"">" & vbCrLf & "                            <p>" & vbCrLf & "                                &nbsp</p>" & vbCrLf & "                            "))
            searchButton = Me.__BuildControlbtnProcedureSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            clearButton = Me.__BuildControlbtnClear()
            parser.AddParsedSubObject(clearButton)
            ' The slice starting at 1772 (1379+393) holds the markup between the Clear button and
            ' the first filter check box.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1772, 487, True))
            labCheck = Me.__BuildControlchkLab()
            parser.AddParsedSubObject(labCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2259, 370, True))
            radiologyCheck = Me.__BuildControlchkRadiology()
            parser.AddParsedSubObject(radiologyCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2629, 382, True))
            regConCheck = Me.__BuildControlchkRegANDCon()
            parser.AddParsedSubObject(regConCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3011, 400, True))
            docProcedureCheck = Me.__BuildControlchkDocProcedure()
            parser.AddParsedSubObject(docProcedureCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3411, 393, True))
            othersCheck = Me.__BuildControlchkOthers()
            parser.AddParsedSubObject(othersCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3804, 432, True))
            heightHidden = Me.__BuildControlhidHeight()
            parser.AddParsedSubObject(heightHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            decimalHidden = Me.__BuildControlhiddecimalcount()
            parser.AddParsedSubObject(decimalHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""divMessage"" class=""divLoadStatus"" style=""display: none"">" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            ipOpHidden = Me.__BuildControlhdnIpOp()
            parser.AddParsedSubObject(ipOpHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            schemeHidden = Me.__BuildControlhdnScheme()
            parser.AddParsedSubObject(schemeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Empty container for the rate output. It contains only whitespace at build time, so any
        ''' content must be added by other code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivProRate() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl
            ctrl = New HtmlGenericControl("div")
            Me.divProRate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divProRate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0px; padding: 0px; box-sizing: border-box;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden column count that starts at "0", so a reader that parses it as a number gets zero
        ''' before any data has been bound.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnColCount() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden
            ctrl = New HtmlInputHidden()
            Me.hdnColCount = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnColCount"
            ctrl.Value = "0"
            Return ctrl
        End Function

        ''' <summary>
        ''' Row style for the grid: fixes every data row at 25 pixels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As TableItemStyle)
            __ctrl.Height = New Unit(25.0R, UnitType.Pixel)
        End Sub

        ''' <summary>
        ''' Pager shows numbered page links plus First and Last links; the Next and Prev. texts are
        ''' set as well but are not used in this mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        ''' <summary>
        ''' Pager row takes its appearance from the "pgr" CSS class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        ''' <summary>
        ''' Results grid: borderless and full width, with 4-pixel cell padding. With paging on and
        ''' PageSize 10, a source of 23 rows shows as pages 1–3, with 3 rows on the last page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlgrdProcedure() As GridView
            Dim ctrl As GridView
            ctrl = New GridView()
            Me.grdProcedure = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "grdProcedure"
            ctrl.CssClass = "CommonTable dataTable grdPatient"
            ctrl.BorderStyle = BorderStyle.None
            ctrl.CellSpacing = 0
            ctrl.CellPadding = 4
            ctrl.AllowPaging = True
            ' AutoGenerateColumns True makes the grid create one column per field of whatever data
            ' source is bound, so the columns follow the query result, not markup.
            ctrl.AutoGenerateColumns = True
            ctrl.PageSize = 10
            ctrl.GridLines = GridLines.None
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            ' Row, pager-settings and pager-style values are applied through helpers that receive
            ' the grid's own style objects, so the values land directly on the grid.
            Me.__BuildControl__control4(ctrl.RowStyle)
            Me.__BuildControl__control5(ctrl.PagerSettings)
            Me.__BuildControl__control6(ctrl.PagerStyle)
            Return ctrl
        End Function

        ''' <summary>
        ''' Content template of UpdatePanel1: search panel, rate div, hidden column count and grid.
        ''' Everything here is re-rendered on an asynchronous postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim searchPanel, rateDiv As HtmlGenericControl
            Dim colCountHidden As HtmlInputHidden
            Dim procedureGrid As GridView
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            searchPanel = Me.__BuildControlPatientSearch()
            parser.AddParsedSubObject(searchPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            rateDiv = Me.__BuildControldivProRate()
            parser.AddParsedSubObject(rateDiv)
            ' The slice at 4236 (3804+432) sits between the rate div and the column-count field
            ' and opens the markup that the closing literal below ends with two closing divs.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4236, 320, True))
            colCountHidden = Me.__BuildControlhdnColCount()
            parser.AddParsedSubObject(colCountHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            procedureGrid = Me.__BuildControlgrdProcedure()
            parser.AddParsedSubObject(procedureGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' Trigger that ties btnProcedureSearch's Click to an asynchronous postback of
        ''' UpdatePanel1; the button is found by its ID string, so renaming the button requires
        ''' changing this too.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As AsyncPostBackTrigger
            Dim ctrl As AsyncPostBackTrigger
            ctrl = New AsyncPostBackTrigger()
            ctrl.ControlID = "btnProcedureSearch"
            ctrl.EventName = "Click"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern for btnClear, using ServerClick, the event name an HtmlInputButton raises
        ''' on the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As AsyncPostBackTrigger
            Dim ctrl As AsyncPostBackTrigger
            ctrl = New AsyncPostBackTrigger()
            ctrl.ControlID = "btnClear"
            ctrl.EventName = "ServerClick"
            Return ctrl
        End Function

        ''' <summary>
        ''' Both triggers are added to the panel's collection, so either button's event refreshes
        ''' the panel instead of doing a full page postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim searchTrigger As AsyncPostBackTrigger = Me.__BuildControl__control8()
            __ctrl.Add(searchTrigger)
            Dim clearTrigger As AsyncPostBackTrigger = Me.__BuildControl__control9()
            __ctrl.Add(clearTrigger)
        End Sub

        ''' <summary>
        ''' The content template is a delegate to __BuildControl__control3, so the panel's child
        ''' controls are created when the panel instantiates its template, not here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As UpdatePanel
            ctrl = New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            Me.__BuildControl__control7(ctrl.Triggers)
            Return ctrl
        End Function

        ''' <summary>
        ''' Client-side export button (type "button"); it posts nothing on its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnExportExcel() As HtmlInputButton
            Dim ctrl As HtmlInputButton
            ctrl = New HtmlInputButton()
            Me.btnExportExcel = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnExportExcel"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Export to Excel"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click to Download as Excel")
            Return ctrl
        End Function

        ''' <summary>
        ''' Client-side close button with no server event wired here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnExit() As HtmlInputButton
            Dim ctrl As HtmlInputButton
            ctrl = New HtmlInputButton()
            Me.btnExit = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnExit"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Close"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear Search Data")
            Return ctrl
        End Function

        ''' <summary>
        ''' Footer list holding the export and close buttons, each in its own li, right-aligned on a
        ''' grey strip.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDiv() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl
            ctrl = New HtmlGenericControl("ul")
            Me.btnDiv = ctrl
            ctrl.ID = "btnDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "ftr_btn")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "border-top: 0px; text-align: right;" & vbCrLf & "                padding: 8px; background-color: #e4e4e4;")
            Dim exportButton, exitButton As HtmlInputButton
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <li>" & vbCrLf & "                    "))
            exportButton = Me.__BuildControlbtnExportExcel()
            parser.AddParsedSubObject(exportButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </li>" & vbCrLf & "                <li>" & vbCrLf & "                    "))
            exitButton = Me.__BuildControlbtnExit()
            parser.AddParsedSubObject(exitButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </li>" & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Fixed-position wrapper for the footer buttons, 23 pixels above the bottom of the window
        ''' and hidden by default with display: none.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivdemmy() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl
            ctrl = New HtmlGenericControl("div")
            Me.divdemmy = ctrl
            ctrl.ID = "divdemmy"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 20px; position: fixed; bottom: 23px;" & vbCrLf & "            text-align: center; width: 100%; display: none;")
            Dim buttonList As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            buttonList = Me.__BuildControlbtnDiv()
            parser.AddParsedSubObject(buttonList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the form in the order that ASP.NET AJAX requires: the ScriptManager first, then
        ''' the progress indicator, the update panel and the footer.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlfrmPatientSearch() As HtmlForm
            Dim ctrl As HtmlForm
            ctrl = New HtmlForm()
            Me.frmPatientSearch = ctrl
            ctrl.ID = "frmPatientSearch"
            Dim scriptManager As ScriptManager
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim footerDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptManager = Me.__BuildControlScriptManger1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            progress = Me.__BuildControlUpdateProgess1()
            parser.AddParsedSubObject(progress)
            ' The slice at 4556 (4236+320) is the static markup between the progress indicator and
            ' the update panel.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4556, 288, True))
            panel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            footerDiv = Me.__BuildControldivdemmy()
            parser.AddParsedSubObject(footerDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <!--container-->" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Root of the tree. It writes the leading 4183-character slice at 4844, which holds the
        ''' page markup before the form, then the form, then the closing body and html tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As frontdesk_procedureratetabular_aspx)
            ' Culture is set up before any control is created, so controls built below see the
            ' request's culture.
            Me.InitializeCulture()
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4844, 4183, True))
            form = Me.__BuildControlfrmPatientSearch()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters here: the string resource pointer must be set before __BuildControlTree,
        ''' because every resource-based literal reads from it; the dependencies and input
        ''' validation follow once the tree exists.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so posted form values, query strings and cookies are
            ' checked when code first reads them.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a constant, so every instance of this page reports the same type hash.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1918934603
        End Function

        ''' <summary>
        ''' Only forwards to the base page; the request pipeline, including FrameworkInitialize,
        ''' runs there.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
