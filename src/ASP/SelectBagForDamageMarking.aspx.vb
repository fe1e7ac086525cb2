' Builds the control tree for a page that lists blood bag stock in a searchable repeater with
' per-row selection checkboxes, shows a paged grid of bags already marked, and collects a discard
' reason with damaged, unuseful and expired flags. FrameworkInitialize first points the page at a
' shared string resource. Then __BuildControlTree calls one builder per control in document order,
' and builders for named controls also store them in the page's fields. Data-binding handlers copy
' each row's columns into literals, hidden inputs and tooltips. The first constructor loads the
' shared resource and dependency list once for all instances.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' ASP.NET creates one instance of this page class for each request to the URL. It derives from
    ''' BloodBank_SelectBagForDamageMarking and relies on members such as Check_Changed that this
    ''' class does not declare. IRequiresSessionState is a marker interface that makes ASP.NET load
    ''' session state with read and write access before the page runs.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class bloodbank_selectbagfordamagemarking_aspx
        Inherits Global.BloodBank_SelectBagForDamageMarking
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance of this class in the application domain. It stays False until
        ''' the first constructor has loaded the string resource and the dependency list; later
        ''' instances then skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's block of static markup text. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and every offset and length given to
        ''' CreateResourceBasedLiteralControl or WriteUTF8ResourceString indexes into this block.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the two file paths this page depends on. Each instance adds it to its
        ''' own dependency list in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs for every request, because ASP.NET creates a new page instance each time; only the
        ''' first run does the shared loading.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on each instance before the guarded block, so every page reports this
            ' app-relative path even when the shared state is already loaded.
            Me.AppRelativeVirtualPath = "~/BloodBank/SelectBagForDamageMarking.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are upper indexes, so dependencies(1) creates two slots, 0 and
                ' 1, one for each file added next.
                Dim dependencies(1) As String
                dependencies(0) = "~/BloodBank/SelectBagForDamageMarking.aspx"
                dependencies(1) = "~/BloodBank/SelectBagForDamageMarking.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' FrameworkInitialize reads both shared fields, so they are filled before this
                ' flag lets later constructors skip loading them.
                __initialized = True
            End If
            ' Runs on every construction, outside the guard. ScriptTimeout is measured in seconds
            ' and applies to the current request.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from wiring Page_Load-style methods to page events by
        ''' name. Page event handlers then run only when attached explicitly, for example through
        ''' Handles clauses or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the head's title element. The text is added as a literal child so it renders as
        ''' the title's inner text, and the title becomes child 0 of the head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Blood Bank :: Damage / Unuseful / Expiry"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Stylesheet link that becomes head child 1. HtmlLink exposes only Href as a typed
        ''' property, so rel and type are set as raw attributes through IAttributeAccessor.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../css/EMRStyle.css"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Second stylesheet link, head child 2, built the same way as the first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../css/EMRPatientRecord.css"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Theme stylesheet link, head child 3. It sets rel but no type attribute.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return ctrl
        End Function

        ''' <summary>
        ''' Pagination stylesheet link, head child 4. __RenderHead1 writes it after the other links,
        ''' following a block of static head text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../CSS/jquery-DT-pagination.css"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the head control. The order of the AddParsedSubObject calls fixes the child
        ''' indexes 0 to 4 that __RenderHead1 reads by position, so adding, removing or reordering a
        ''' child here shifts those indexes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            ' The head tag name together with the ID Head1 makes this the page's server head, the
            ' control that Page.Header returns.
            Dim ctrl As New HtmlHead("head")
            Head1 = ctrl
            ctrl.ID = "Head1"
            Dim title As HtmlTitle = __BuildControl__control2()
            Dim styleLink As HtmlLink
            Dim recordLink As HtmlLink
            Dim themeLink As HtmlLink
            Dim paginationLink As HtmlLink
            ' Children added through IParserAccessor land in the head's Controls collection in
            ' call order, which is the order __RenderHead1 expects.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(title)
            styleLink = __BuildControl__control3()
            parser.AddParsedSubObject(styleLink)
            recordLink = __BuildControl__control4()
            parser.AddParsedSubObject(recordLink)
            themeLink = __BuildControl__control5()
            parser.AddParsedSubObject(themeLink)
            paginationLink = __BuildControl__control6()
            parser.AddParsedSubObject(paginationLink)
            ' Replaces the default rendering of the head's children with __RenderHead1, which
            ' interleaves them with static text from the string resource instead of writing them
            ' back to back.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the head in this order: children 0 to 3 (the title and the first three links),
        ''' resource bytes 0 to 436, child 4, the next 22612 bytes, the client ID of
        ''' btnCloseImgUpload, and a final 1860 bytes. The slices are contiguous: 0 + 437 = 437 and
        ''' 437 + 22612 = 23049.
        ''' </summary>
        Private Sub __RenderHead1(__w As HtmlTextWriter, parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            ' The final True argument marks the slice as ASCII-only text for
            ' WriteUTF8ResourceString.
            Me.WriteUTF8ResourceString(__w, 0, 437, True)
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 437, 22612, True)
            ' btnCloseImgUpload is built later, inside the form, but rendering starts only after
            ' the whole tree is built, so the field is assigned by this point. ClientID is
            ' computed at render time, so the ID written here matches the rendered button's id.
            __w.Write(btnCloseImgUpload.ClientID)
            ' This slice ends at offset 24909 (23049 + 1860), exactly where the repeater header's
            ' slice starts, so the resource is consumed in document order.
            Me.WriteUTF8ResourceString(__w, 23049, 1860, True)
        End Sub

        ''' <summary>
        ''' Label for the title text. ApplyStyleSheetSkin is called before any other property, so
        ''' the page's style-sheet theme supplies defaults and the values set afterwards override
        ''' them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLblTitleName() As Label
            Dim ctrl As New Label()
            LblTitleName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LblTitleName"
            Return ctrl
        End Function

        ''' <summary>
        ''' Title div rendered before the form. The label sits between two whitespace literals that
        ''' keep the source indentation in the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivPatientTitle() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divPatientTitle = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
            ctrl.ID = "divPatientTitle"
            Dim titleLabel As Label
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            titleLabel = __BuildControlLblTitleName()
            parser.AddParsedSubObject(titleLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' ASP.NET requires a ScriptManager on the page before any UpdatePanel, which is why the
        ''' form adds this ahead of UPDpanel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Filter input above the stock repeater. MaxLength renders as the maxlength attribute,
        ''' which browsers apply to typed input. Tabindex 1 starts a tab order that runs through the
        ''' four inputs and then the two buttons, 1 to 6.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRptrBagNo() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRptrBagNo = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 15%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            ctrl.ID = "txtRptrBagNo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Bag#")
            Return ctrl
        End Function

        ''' <summary>
        ''' Second filter input, tab stop 2, with the same width and 30-character limit as the bag
        ''' number input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRptrComponent() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRptrComponent = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 15%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
            ctrl.ID = "txtRptrComponent"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Component")
            Return ctrl
        End Function

        ''' <summary>
        ''' Third filter input, tab stop 3. HtmlInputText posts its value as plain text, whatever it
        ''' holds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRptrBloodVolume() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRptrBloodVolume = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 15%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "3")
            ctrl.ID = "txtRptrBloodVolume"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Blood Volume")
            Return ctrl
        End Function

        ''' <summary>
        ''' Fourth filter input, tab stop 4. It is wider (33%) than the other three (15% each).
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRptrAdditionalInfo() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRptrAdditionalInfo = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 33%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "4")
            ctrl.ID = "txtRptrAdditionalInfo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Additional Info")
            Return ctrl
        End Function

        ''' <summary>
        ''' Server Button, tab stop 5. A Button submits the form, and because it sits inside
        ''' UPDpanel's content template, the postback becomes an asynchronous partial update of that
        ''' panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRptrSearch() As Button
            Dim ctrl As New Button()
            btnRptrSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer; margin-right: 18px; margin-top: -3px;")
            ctrl.ToolTip = "Click to search"
            ctrl.ID = "btnRptrSearch"
            ctrl.CssClass = "NewButton"
            ctrl.TabIndex = 5
            ctrl.Text = "Search"
            Return ctrl
        End Function

        ''' <summary>
        ''' Clear button, tab stop 6. The inline style is rendered alongside the NewButton class, so
        ''' its margins and width take precedence over the class for those properties.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRptrClear() As Button
            Dim ctrl As New Button()
            btnRptrClear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer; margin-top: -3px; margin-left: -15px; width: 6%;")
            ctrl.ID = "btnRptrClear"
            ctrl.ToolTip = "Click to clear"
            ctrl.CssClass = "NewButton"
            ctrl.TabIndex = 6
            ctrl.Text = "Clear"
            Return ctrl
        End Function

        ''' <summary>
        ''' Search bar holding the four filter inputs and then the two buttons. TemplateControl is
        ''' set because the div is created inside the UpdatePanel template, which ties it to this
        ''' page as its owning template control.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSearch() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divSearch = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divSearch"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "UserName")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 78%; float: left; margin-bottom: 12px; background-color: rgb(240,240,240); padding: 9px; border-radius: 0px 0px 0px 0px;")
            Dim bagNoInput As HtmlInputText
            Dim componentInput As HtmlInputText
            Dim volumeInput As HtmlInputText
            Dim infoInput As HtmlInputText
            Dim searchButton As Button
            Dim clearButton As Button
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                " & vbCrLf & "                                                                "))
            bagNoInput = __BuildControltxtRptrBagNo()
            parser.AddParsedSubObject(bagNoInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            componentInput = __BuildControltxtRptrComponent()
            parser.AddParsedSubObject(componentInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            volumeInput = __BuildControltxtRptrBloodVolume()
            parser.AddParsedSubObject(volumeInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            infoInput = __BuildControltxtRptrAdditionalInfo()
            parser.AddParsedSubObject(infoInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            searchButton = __BuildControlbtnRptrSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
            clearButton = __BuildControlbtnRptrClear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' AutoPostBack makes the browser post the form whenever the box is toggled. Inside
        ''' UPDpanel that post becomes a partial update, and any CheckedChanged handling happens on
        ''' that postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkExpiry() As CheckBox
            Dim ctrl As New CheckBox()
            chkExpiry = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkExpiry"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Select-all box in the repeater header. It has no page field because a new instance is
        ''' made each time the header template is instantiated, so code reaches it through the
        ''' header item, for example with FindControl("chkSelectAll"). Without AutoPostBack,
        ''' toggling it alone sends nothing to the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ToolTip = "Select All"
            ctrl.ID = "chkSelectAll"
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template of rptBloodBagStock, called with the header item as its container.
        ''' Resource slice 24909, length 2624, supplies the static header markup; the checkbox
        ''' follows it, and the last literal closes &lt;/th&gt; and &lt;/tr&gt;.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(__ctrl As Control)
            Dim selectAll As CheckBox
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24909, 2624, True))
            selectAll = __BuildControl__control9()
            parser.AddParsedSubObject(selectAll)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                </th>" & vbCrLf & "                                                                            </tr>" & vbCrLf & "                                                                    "))
        End Sub

        ''' <summary>
        ''' Start of each stock row. Three static strings and two bound slots render in the order
        ''' static 0, bound 0, static 1, bound 1, static 2. Static 0 opens the row and its id
        ''' attribute, bound 0 fills the id, static 1 closes it and opens the first cell, and bound
        ''' 1 is the serial number shown in that cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                        <tr class=""TableData"" id=' ")
            ctrl.SetStaticString(1, "'" & vbCrLf & "                                                                            style=""height: 30px; cursor: pointer;"">" & vbCrLf & "                                                                          " & vbCrLf & "                                                                            <td style=""width: 5%; padding: 5px;"" align=""center"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(2, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control11
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the two slots from the current row. Container.DataItem("...") is a late-bound
        ''' default-indexer call, so it works for a DataRowView, which throws if the column is
        ''' absent. Example: BagNo "B7" and SLno 3 give the id text SelectedDonorRowB7 and the cell
        ''' text 3.
        ''' </summary>
        Public Sub __DataBind__control11(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The prefix plus the bag number gives each row a distinct id whenever bag numbers
            ' differ; two rows with the same bag number would get the same id.
            target.SetDataBoundString(0, Convert.ToString("SelectedDonorRow" & Container.DataItem("BagNo"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(Container.DataItem("SLno"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden input carrying the row's serial number. Every item has one with the ID hidSLno,
        ''' and the RepeaterItem, as naming container, keeps their client IDs distinct, so server
        ''' code looks the input up per item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSLno"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control12
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs when the item is data-bound. Convert.ToString turns DBNull or Nothing into an empty
        ''' string, so a null serial number posts back as an empty value.
        ''' </summary>
        Public Sub __DataBinding__control12(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("SLno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the serial-number cell and opens the bag-number cell. Two static strings surround
        ''' one bound slot and render as static 0, bound 0, static 1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            " & vbCrLf & "                                                                            <td style=""width: 10%; padding: 5px;"" align=""left"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control13
            Return ctrl
        End Function

        ''' <summary>
        ''' The same BagNo value also feeds the row id, the hidden hidBagNo and the checkbox
        ''' tooltip, so all four carry the same text for a row.
        ''' </summary>
        Public Sub __DataBind__control13(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("BagNo"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the bag number in the same cell. It posts back with the form, so server
        ''' code can tell which bag a row holds after a postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBagNo"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control14
            Return ctrl
        End Function

        ''' <summary>
        ''' Uses the same conversion as the visible text, so the hidden value equals the displayed
        ''' bag number.
        ''' </summary>
        Public Sub __DataBinding__control14(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("BagNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden bleeding identifier. Unlike the other columns it has no visible text, so this
        ''' input is the only place the row carries it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBleedingID"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control15
            Return ctrl
        End Function

        ''' <summary>
        ''' A DBNull BleedingID becomes an empty value, as with the other hidden fields.
        ''' </summary>
        Public Sub __DataBinding__control15(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("BleedingID"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the bag-number cell and opens the component cell, 10% wide.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            <td style=""width: 10%; padding: 5px;"" align=""left"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control16
            Return ctrl
        End Function

        ''' <summary>
        ''' Component text for the cell; the matching hidden input below carries the same value.
        ''' </summary>
        Public Sub __DataBind__control16(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("Component"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden component value, posted back with the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidComponent"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control17
            Return ctrl
        End Function

        Public Sub __DataBinding__control17(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("Component"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the component cell and opens the bagging-date cell, 18% wide.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            <td style=""width: 18%; padding: 5px;"" align=""left"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control18
            Return ctrl
        End Function

        ''' <summary>
        ''' Convert.ToString with CurrentCulture formats a DateTime in that culture's general
        ''' date-and-time pattern. The repeater's date text therefore depends on the request
        ''' culture, whereas the grid's BaggingDate column uses a fixed day/month/year pattern.
        ''' </summary>
        Public Sub __DataBind__control18(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("BaggingDate"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBaggingDate"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control19
            Return ctrl
        End Function

        ''' <summary>
        ''' The posted text is in the current culture's format, so parsing it under the same culture
        ''' gives back the value that was bound.
        ''' </summary>
        Public Sub __DataBinding__control19(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("BaggingDate"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the bagging-date cell and opens the expiry cell, also 18% wide.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            <td style=""width: 18%; padding: 5px;"" align=""left"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control20
            Return ctrl
        End Function

        ''' <summary>
        ''' Expiry time, formatted in the same culture-dependent way as the bagging date.
        ''' </summary>
        Public Sub __DataBind__control20(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("ExpiryTime"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden expiry value for the row. chkExpiry, elsewhere on the page, is a separate control
        ''' and is not bound here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExpiryTime"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control21
            Return ctrl
        End Function

        ''' <summary>
        ''' Gives an empty string when ExpiryTime is DBNull, as with the other hidden fields.
        ''' </summary>
        Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("ExpiryTime"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the expiry cell and opens a right-aligned volume cell with extra right padding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            <td style=""width: 10%; padding: 5px;padding-right: 10px;"" align=""right"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control22
            Return ctrl
        End Function

        ''' <summary>
        ''' Volume text uses the culture's decimal separator and keeps any fraction. For example,
        ''' 350.5 prints as 350.5 under a period-decimal culture and as 350,5 under a comma-decimal
        ''' one, while the grid's ###### format would show 351.
        ''' </summary>
        Public Sub __DataBind__control22(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("BloodVolume"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden volume, holding the same culture-formatted text as the visible cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBloodVolume"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control23
            Return ctrl
        End Function

        Public Sub __DataBinding__control23(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("BloodVolume"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Closes the volume cell and opens the additional-info cell. That cell wraps long text and
        ''' breaks inside words so it stays within its 15% width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                            <td style=""white-space: normal; width: 15%; word-break: break-all; padding: 5px;""" & vbCrLf & "                                                                                align=""left"">" & vbCrLf & "                                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control24
            Return ctrl
        End Function

        ''' <summary>
        ''' Additional info as plain text in the last data cell before the selection cell.
        ''' </summary>
        Public Sub __DataBind__control24(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.DataItem("AdditionalInfo"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden copy of the additional info, posted back with the row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAdditionalInfo"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control25
            Return ctrl
        End Function

        Public Sub __DataBinding__control25(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("AdditionalInfo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Per-row selection box, which posts back on each toggle through AutoPostBack. This
        ''' builder runs for every item, including items rebuilt from view state on a postback, so
        ''' each instance gets the Check_Changed handler and can raise CheckedChanged.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "forAllCheckBox"
            ctrl.ID = "chkItemSelect"
            ctrl.AutoPostBack = True
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control26
            AddHandler ctrl.CheckedChanged, AddressOf Check_Changed
            Return ctrl
        End Function

        ''' <summary>
        ''' Setting the tooltip to the bag number means hovering the box identifies its row. Code
        ''' that receives this checkbox as sender can read the bag number from ToolTip.
        ''' </summary>
        Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
            Dim target As CheckBox = CType(sender, CheckBox)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.ToolTip = Convert.ToString(Container.DataItem("BagNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template, called once per data item with the RepeaterItem as container. It lays out
        ''' the row in this order: serial number, bag number (with the hidden bag number and
        ''' bleeding ID), component, bagging date, expiry, volume, additional info, then the
        ''' selection cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim rowStart As DataBoundLiteralControl = __BuildControl__control11()
            Dim expiryLiteral As DataBoundLiteralControl
            Dim expiryHidden As HtmlInputHidden
            Dim volumeLiteral As DataBoundLiteralControl
            Dim volumeHidden As HtmlInputHidden
            Dim infoLiteral As DataBoundLiteralControl
            Dim infoHidden As HtmlInputHidden
            Dim itemSelect As CheckBox
            Dim slNoHidden As HtmlInputHidden
            Dim bagNoLiteral As DataBoundLiteralControl
            Dim bagNoHidden As HtmlInputHidden
            Dim bleedingHidden As HtmlInputHidden
            Dim componentLiteral As DataBoundLiteralControl
            Dim componentHidden As HtmlInputHidden
            Dim baggingLiteral As DataBoundLiteralControl
            Dim baggingHidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' The row literal is added first because it opens the <tr> and the first <td>, which
            ' the hidden serial-number input must sit in.
            parser.AddParsedSubObject(rowStart)
            slNoHidden = __BuildControl__control12()
            parser.AddParsedSubObject(slNoHidden)
            bagNoLiteral = __BuildControl__control13()
            parser.AddParsedSubObject(bagNoLiteral)
            bagNoHidden = __BuildControl__control14()
            parser.AddParsedSubObject(bagNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                                "))
            bleedingHidden = __BuildControl__control15()
            parser.AddParsedSubObject(bleedingHidden)
            componentLiteral = __BuildControl__control16()
            parser.AddParsedSubObject(componentLiteral)
            componentHidden = __BuildControl__control17()
            parser.AddParsedSubObject(componentHidden)
            baggingLiteral = __BuildControl__control18()
            parser.AddParsedSubObject(baggingLiteral)
            baggingHidden = __BuildControl__control19()
            parser.AddParsedSubObject(baggingHidden)
            expiryLiteral = __BuildControl__control20()
            parser.AddParsedSubObject(expiryLiteral)
            expiryHidden = __BuildControl__control21()
            parser.AddParsedSubObject(expiryHidden)
            volumeLiteral = __BuildControl__control22()
            parser.AddParsedSubObject(volumeLiteral)
            volumeHidden = __BuildControl__control23()
            parser.AddParsedSubObject(volumeHidden)
            infoLiteral = __BuildControl__control24()
            parser.AddParsedSubObject(infoLiteral)
            infoHidden = __BuildControl__control25()
            parser.AddParsedSubObject(infoHidden)
            ' Slice 27533, length 311, starts where the header slice ended (24909 + 2624). It
            ' supplies the static markup between the info cell and the checkbox.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27533, 311, True))
            itemSelect = __BuildControl__control26()
            parser.AddParsedSubObject(itemSelect)
            ' Closes the selection cell and the row, so every item renders one complete <tr>.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            </td>" & vbCrLf & "                                                                        </tr>" & vbCrLf & "                                                                    "))
        End Sub

        ''' <summary>
        ''' Footer template. It closes the table the header opened, so the header, the items and the
        ''' footer together render one table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        </table>" & vbCrLf & "                                                                    "))
        End Sub

        ''' <summary>
        ''' Stock repeater. Each template is a CompiledTemplateBuilder, whose InstantiateIn calls
        ''' the builder method with the header, item or footer container, so every row gets fresh
        ''' controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrptBloodBagStock() As Repeater
            Dim ctrl As New Repeater()
            rptBloodBagStock = ctrl
            ctrl.TemplateControl = Me
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control27))
            ctrl.ID = "rptBloodBagStock"
            Return ctrl
        End Function

        ''' <summary>
        ''' Message for an empty stock list. It starts visible, unlike LBLgridNodataError below,
        ''' which starts hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLBLnodataApproved() As Label
            Dim ctrl As New Label()
            LBLnodataApproved = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = "No Blood Bag(s) Stock Found"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold;")
            ctrl.ID = "LBLnodataApproved"
            ctrl.ForeColor = System.Drawing.Color.Red
            Return ctrl
        End Function

        ''' <summary>
        ''' Filter input for the marked-bag grid. All four grid filters share tabindex 17, and
        ''' browsers order equal tab indexes by document position, so they are visited left to right
        ''' before the buttons at 21 and 22.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtBagNo() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtBagNo = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 5%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
            ctrl.ID = "txtBagNo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Bag No")
            Return ctrl
        End Function

        ''' <summary>
        ''' Component filter for the grid, on the same shared tab stop 17.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtComponent() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtComponent = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 8%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
            ctrl.ID = "txtComponent"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Component")
            Return ctrl
        End Function

        ''' <summary>
        ''' Volume filter for the grid, posted as text like the others.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtBloodVolume() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtBloodVolume = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 7%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
            ctrl.ID = "txtBloodVolume"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Blood Volume")
            Return ctrl
        End Function

        ''' <summary>
        ''' Additional-info filter for the grid, also on tab stop 17.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAdditionalInfo() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtAdditionalInfo = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 3px; width: 9%;")
            ctrl.MaxLength = 30
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
            ctrl.ID = "txtAdditionalInfo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Additional Info")
            Return ctrl
        End Function

        ''' <summary>
        ''' Grid search button, tab stop 21. It posts back inside UPDpanel, like the stock search
        ''' button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim ctrl As New Button()
            btnSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer; margin-top: -3px;")
            ctrl.ID = "btnSearch"
            ctrl.CssClass = "NewButton"
            ctrl.TabIndex = 21
            ctrl.Text = "Search"
            Return ctrl
        End Function

        ''' <summary>
        ''' Grid clear button, tab stop 22.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As Button
            Dim ctrl As New Button()
            btnClear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer; margin-top: -3px;")
            ctrl.ID = "btnClear"
            ctrl.CssClass = "NewButton"
            ctrl.TabIndex = 22
            ctrl.Text = "Clear"
            Return ctrl
        End Function

        ''' <summary>
        ''' The single cell of TDsearchControls, half the row's width. It holds the four grid
        ''' filters and the two buttons in order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            ctrl.Align = "left"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%; vertical-align: middle;")
            Dim bagNoInput As HtmlInputText
            Dim componentInput As HtmlInputText
            Dim volumeInput As HtmlInputText
            Dim infoInput As HtmlInputText
            Dim searchButton As Button
            Dim clearButton As Button
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        " & vbCrLf & "                                                        "))
            bagNoInput = __BuildControltxtBagNo()
            parser.AddParsedSubObject(bagNoInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            componentInput = __BuildControltxtComponent()
            parser.AddParsedSubObject(componentInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            volumeInput = __BuildControltxtBloodVolume()
            parser.AddParsedSubObject(volumeInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            infoInput = __BuildControltxtAdditionalInfo()
            parser.AddParsedSubObject(infoInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            searchButton = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            clearButton = __BuildControlbtnClear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' HtmlTableRow accepts only HtmlTableCell children, so the cell is added directly to the
        ''' row's Cells collection rather than through IParserAccessor.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(__ctrl As HtmlTableCellCollection)
            Dim cell As HtmlTableCell = __BuildControl__control29()
            __ctrl.Add(cell)
        End Sub

        ''' <summary>
        ''' Server-side table row that holds the grid filters. Its surrounding static markup comes
        ''' from resource slice 31043, length 1005, and the grid goes into the row that follows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTDsearchControls() As HtmlTableRow
            Dim ctrl As New HtmlTableRow()
            TDsearchControls = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "TDsearchControls"
            __BuildControl__control28(ctrl.Cells)
            Return ctrl
        End Function

        ''' <summary>
        ''' Style class for the grid's data rows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control30(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grdItemStyle"
        End Sub

        ''' <summary>
        ''' Style class for the grid's header row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control31(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grdHeader"
        End Sub

        ''' <summary>
        ''' Numeric paging with First and Last links: the pager shows a range of page numbers plus
        ''' links to the first and last pages.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control32(__ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        ''' <summary>
        ''' Style class for the pager row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control33(__ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        ''' <summary>
        ''' Edit button in the grid's first column. Clicking it bubbles a command named "EditItem"
        ''' up to the GridView. GridView reserves "Edit" for its own edit mode, so "EditItem" does
        ''' not switch the row into edit mode and reaches only RowCommand handling.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgEdit"
            ctrl.ImageUrl = "../img/Edit.png"
            Dim size As New Unit(12.0R, UnitType.Pixel)
            ctrl.Width = size
            ctrl.ToolTip = "Edit"
            size = New Unit(12.0R, UnitType.Pixel)
            ctrl.Height = size
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "border: none;")
            ctrl.CommandName = "EditItem"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control37
            Return ctrl
        End Function

        ''' <summary>
        ''' Sets the command argument to the row's bag number, read with DataBinder.Eval on the path
        ''' "DataItem.BagNo". That path resolves either a DataRowView column or an object property
        ''' of that name, and a null value becomes an empty argument.
        ''' </summary>
        Public Sub __DataBinding__control37(sender As Object, e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim Container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            target.CommandArgument = Convert.ToString(DataBinder.Eval(Container, "DataItem.BagNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template of the edit column, called once per grid row with that row's cell as
        ''' container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control36(__ctrl As Control)
            Dim editButton As ImageButton
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
            editButton = __BuildControl__control37()
            parser.AddParsedSubObject(editButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        End Sub

        ''' <summary>
        ''' Fixes the edit column's header width at 24 pixels; the icon itself is 12 by 12.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control38(__ctrl As TableItemStyle)
            Dim width As New Unit(24.0R, UnitType.Pixel)
            __ctrl.Width = width
        End Sub

        ''' <summary>
        ''' Right-aligns the edit icon inside its cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control39(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        ''' <summary>
        ''' Edit column. Passing Nothing as the extract method to CompiledBindableTemplateBuilder
        ''' means this template supplies no two-way bound values when the grid extracts row values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As TemplateField
            Dim field As New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control36), Nothing)
            __BuildControl__control38(field.HeaderStyle)
            __BuildControl__control39(field.ItemStyle)
            Return field
        End Function

        ''' <summary>
        ''' Bag number column. BoundField HTML-encodes values by default, so text containing markup
        ''' characters displays literally.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As BoundField
            Dim field As New BoundField()
            field.DataField = "BagNo"
            field.HeaderText = "Bag No"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Component column, with a left-aligned header.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As BoundField
            Dim field As New BoundField()
            field.DataField = "Component"
            field.HeaderText = "Component"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' The pattern gives a two-digit day and month, a four-digit year and a 12-hour clock with
        ''' AM or PM. "/" and "tt" follow the current culture's date separator and AM/PM
        ''' designators, so the output still varies slightly by culture.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As BoundField
            Dim field As New BoundField()
            field.DataField = "BaggingDate"
            field.HeaderText = "Bagging Date"
            field.DataFormatString = "{0:dd/MM/yyyy hh:mm tt}"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Expiry column, using the same pattern as the bagging date.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As BoundField
            Dim field As New BoundField()
            field.DataField = "ExpiryTime"
            field.HeaderText = "Expiry Time"
            field.DataFormatString = "{0:dd/MM/yyyy hh:mm tt}"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Volume column. The ###### custom format drops the fraction by rounding, so 350.4 shows
        ''' 350 and 350.5 shows 351. A volume of exactly 0 shows as an empty cell because every
        ''' digit placeholder is optional.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control44() As BoundField
            Dim field As New BoundField()
            field.DataField = "BloodVolume"
            field.HeaderText = "Blood Volume (In ML)"
            field.DataFormatString = "{0:######}"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Additional info column, the last of the seven.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As BoundField
            Dim field As New BoundField()
            field.DataField = "AdditionalInfo"
            field.HeaderText = "Additional Info"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        ''' <summary>
        ''' Column order fixes the cell positions in each GridViewRow: 0 edit, 1 bag number, 2
        ''' component, 3 bagging date, 4 expiry, 5 volume, 6 additional info. Any code that reads
        ''' Cells by index depends on this order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control34(__ctrl As DataControlFieldCollection)
            Dim editField As TemplateField = __BuildControl__control35()
            __ctrl.Add(editField)
            Dim bagNoField As BoundField = __BuildControl__control40()
            __ctrl.Add(bagNoField)
            Dim componentField As BoundField = __BuildControl__control41()
            __ctrl.Add(componentField)
            Dim baggingField As BoundField = __BuildControl__control42()
            __ctrl.Add(baggingField)
            Dim expiryField As BoundField = __BuildControl__control43()
            __ctrl.Add(expiryField)
            Dim volumeField As BoundField = __BuildControl__control44()
            __ctrl.Add(volumeField)
            Dim infoField As BoundField = __BuildControl__control45()
            __ctrl.Add(infoField)
        End Sub

        ''' <summary>
        ''' Grid of bags already marked. AutoGenerateColumns False limits it to the seven declared
        ''' columns. With AllowPaging and PageSize 15, a source of 40 rows shows pages of 15, 15 and
        ''' 10. Without a data source control, changing page raises PageIndexChanging, which
        ''' GridView requires a handler for.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlgrdCampDetails() As GridView
            Dim ctrl As New GridView()
            grdCampDetails = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "grdCampDetails"
            ctrl.BorderStyle = BorderStyle.None
            ctrl.CellSpacing = 0
            ctrl.CellPadding = 4
            ctrl.AllowPaging = True
            ctrl.AutoGenerateColumns = False
            ctrl.CssClass = "grdDetails dataTable"
            ctrl.PageSize = 15
            ctrl.GridLines = GridLines.None
            Dim width As New Unit(100.0R, UnitType.Percentage)
            ctrl.Width = width
            __BuildControl__control30(ctrl.RowStyle)
            __BuildControl__control31(ctrl.HeaderStyle)
            __BuildControl__control32(ctrl.PagerSettings)
            __BuildControl__control33(ctrl.PagerStyle)
            __BuildControl__control34(ctrl.Columns)
            Return ctrl
        End Function

        ''' <summary>
        ''' Message for an empty marked-bag grid. It starts hidden, so it shows only after Visible
        ''' is set to True.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlLBLgridNodataError() As Label
            Dim ctrl As New Label()
            LBLgridNodataError = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = "No Blood Bag(s) Marked As Damaged / Unuseful"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold;")
            ctrl.ID = "LBLgridNodataError"
            ctrl.ForeColor = System.Drawing.Color.Red
            ctrl.Visible = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Free-text discard reason. Unlike the filter inputs it has no maxlength, so the browser
        ''' does not limit its length.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarks() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRemarks = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtRemarks"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field with no initial value. Its current value posts back with the form and is
        ''' read from Value on the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnremark() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnremark = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnremark"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second hidden field beside the reason input, also empty at first and posted back with
        ''' the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRemarkStatus() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnRemarkStatus = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnRemarkStatus"
            Return ctrl
        End Function

        ''' <summary>
        ''' Left-floated block at 60% width next to PNLinfo, which floats right at 30%. It holds the
        ''' labelled reason input and the two hidden fields.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivRemark() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divRemark = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divRemark"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; float: left; margin-top: 5px; margin-left: 10px;")
            Dim remarksInput As HtmlInputText
            Dim remarkHidden As HtmlInputHidden
            Dim remarkStatusHidden As HtmlInputHidden
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <b>Discard Reason: </b>" & vbCrLf & "                                "))
            remarksInput = __BuildControltxtRemarks()
            parser.AddParsedSubObject(remarksInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            remarkHidden = __BuildControlhdnremark()
            parser.AddParsedSubObject(remarkHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            remarkStatusHidden = __BuildControlhdnRemarkStatus()
            parser.AddParsedSubObject(remarkStatusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The three status boxes have no AutoPostBack, so their states reach the server only with
        ''' the next postback. The non-breaking spaces, ChrW(160), keep a gap on both sides of each
        ''' label that ordinary spaces could lose.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlChkDamaged() As CheckBox
            Dim ctrl As New CheckBox()
            ChkDamaged = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "")
            ctrl.ID = "ChkDamaged"
            ctrl.Text = ChrW(160) & "Physically Damaged" & ChrW(160)
            Return ctrl
        End Function

        ''' <summary>
        ''' Unuseful flag, set 10 pixels to the right of the previous box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkUnuseful() As CheckBox
            Dim ctrl As New CheckBox()
            chkUnuseful = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 10px;")
            ctrl.ID = "chkUnuseful"
            ctrl.Text = ChrW(160) & "Unuseful" & ChrW(160)
            Return ctrl
        End Function

        ''' <summary>
        ''' Expired flag. It is separate from chkExpiry, the postback checkbox near the stock list.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkExpired() As CheckBox
            Dim ctrl As New CheckBox()
            chkExpired = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 10px;")
            ctrl.ID = "chkExpired"
            ctrl.Text = ChrW(160) & "Expired" & ChrW(160)
            Return ctrl
        End Function

        ''' <summary>
        ''' Right-floated panel holding the three status boxes. The !important on box-shadow
        ''' overrides any shadow that the UserName class gives.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPNLinfo() As Panel
            Dim ctrl As New Panel()
            PNLinfo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "UserName"
            ctrl.ID = "PNLinfo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 5px; float: right; width: 30%; box-shadow: none !important;")
            Dim damagedCheck As CheckBox
            Dim unusefulCheck As CheckBox
            Dim expiredCheck As CheckBox
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            damagedCheck = __BuildControlChkDamaged()
            parser.AddParsedSubObject(damagedCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            unusefulCheck = __BuildControlchkUnuseful()
            parser.AddParsedSubObject(unusefulCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            expiredCheck = __BuildControlchkExpired()
            parser.AddParsedSubObject(expiredCheck)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button. With type="button" the browser does not submit the form when it is clicked,
        ''' so any save must start from client script or from postback script the control emits when
        ''' it has a ServerClick handler.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRegistration() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnRegistration = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnRegistration"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "Click to save")
            ctrl.Value = "Save"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "height: 35px; width: 50px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Close button. Its accesskey "O" is the Alt+O shortcut named in its label.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRegClose() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnRegClose = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnRegClose"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "Click to close")
            ctrl.Value = "Close [Alt+O]"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "height: 35px; width: 90px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Content template of UPDpanel; everything built here is what a partial postback
        ''' re-renders. Resource slices alternate with controls and run contiguously from 27844 to
        ''' 33003, each offset being the previous offset plus its length; for example, 27844 + 1773
        ''' = 29617.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(__ctrl As Control)
            Dim searchDiv As HtmlGenericControl
            Dim saveButton As HtmlInputButton
            Dim closeButton As HtmlInputButton
            Dim expiryCheck As CheckBox
            Dim stockRepeater As Repeater
            Dim noStockLabel As Label
            Dim searchRow As HtmlTableRow
            Dim markedGrid As GridView
            Dim noMarkedLabel As Label
            Dim remarkDiv As HtmlGenericControl
            Dim infoPanel As Panel
            Dim parser As IParserAccessor = __ctrl
            ' Slice 27844 follows the item template's slice (27533 + 311) and supplies the static
            ' markup before the search bar.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27844, 1773, True))
            searchDiv = __BuildControldivSearch()
            parser.AddParsedSubObject(searchDiv)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29617, 305, True))
            expiryCheck = __BuildControlchkExpiry()
            parser.AddParsedSubObject(expiryCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29922, 703, True))
            stockRepeater = __BuildControlrptBloodBagStock()
            parser.AddParsedSubObject(stockRepeater)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30625, 418, True))
            noStockLabel = __BuildControlLBLnodataApproved()
            parser.AddParsedSubObject(noStockLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(31043, 1005, True))
            searchRow = __BuildControlTDsearchControls()
            parser.AddParsedSubObject(searchRow)
            ' Opens the row and cell that hold the marked-bag grid, directly after the filter row.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                <tr>" & vbCrLf & "                                                    <td valign=""top"">" & vbCrLf & "                                                        "))
            markedGrid = __BuildControlgrdCampDetails()
            parser.AddParsedSubObject(markedGrid)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32048, 325, True))
            noMarkedLabel = __BuildControlLBLgridNodataError()
            parser.AddParsedSubObject(noMarkedLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32373, 630, True))
            remarkDiv = __BuildControldivRemark()
            parser.AddParsedSubObject(remarkDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            infoPanel = __BuildControlPNLinfo()
            parser.AddParsedSubObject(infoPanel)
            ' Closes the content block and opens divBottomSave, which holds the Save and Close
            ' buttons inside the UpdatePanel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div id=""divBottomSave"" style=""bottom: 0px;"">" & vbCrLf & "                            "))
            saveButton = __BuildControlbtnRegistration()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            closeButton = __BuildControlbtnRegClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    "))
        End Sub

        ''' <summary>
        ''' UpdatePanel wrapping the whole working area. By default, postbacks from controls inside
        ''' it become partial updates.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUPDpanel() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UPDpanel = ctrl
            ' Setting ContentTemplate gives the panel a builder that it calls during init to
            ' create its children, so those controls exist before view state and postback data are
            ' applied.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
            ctrl.ID = "UPDpanel"
            ' Mono's UpdatePanel does not implement IAttributeAccessor, so the style is set only where it does.
            Dim accessor As IAttributeAccessor = TryCast(CObj(ctrl), IAttributeAccessor)
            If accessor IsNot Nothing Then accessor.SetAttribute("style", "width: 100%; height: 100%; box-sizing: border-box;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden Back submit button placed outside UPDpanel, so a click submits the whole form as
        ''' a full postback rather than a partial one. __RenderHead1 writes its client ID into the
        ''' head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCloseImgUpload() As HtmlInputSubmit
            Dim ctrl As New HtmlInputSubmit()
            btnCloseImgUpload = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btnCloseImgUpload"
            ctrl.Value = "Back"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; right: 3%; position: absolute; margin-top: 6px")
            Return ctrl
        End Function

        ''' <summary>
        ''' The server form. ScriptManager is added first, then UPDpanel between two resource
        ''' slices, then the Back button, which therefore lies outside the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim scriptManager As ScriptManager
            Dim updatePanel As UpdatePanel
            Dim backButton As HtmlInputSubmit
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            ' Slice 33003, length 342, follows the content template's last slice (32373 + 630).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33003, 342, True))
            updatePanel = __BuildControlUPDpanel()
            parser.AddParsedSubObject(updatePanel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33345, 407, True))
            backButton = __BuildControlbtnCloseImgUpload()
            parser.AddParsedSubObject(backButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the whole page in this order: the DOCTYPE and html literal, the head, a resource
        ''' slice, the title div, the form, and the closing body and html tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As bloodbank_selectbagfordamagemarking_aspx)
            ' Called before any control is created, so any culture settings it applies are in
            ' force for everything built and bound afterwards.
            InitializeCulture()
            Dim head As HtmlHead
            Dim titleDiv As HtmlGenericControl
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            ' Slice 33752, length 458, starts at 33345 + 407 and supplies the markup between the
            ' head and the title div.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33752, 458, True))
            titleDiv = __BuildControldivPatientTitle()
            parser.AddParsedSubObject(titleDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' ASP.NET calls this before the page lifecycle starts. The order matters: the builders
        ''' read the string resource, so SetStringResourcePointer must run before
        ''' __BuildControlTree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Adds the two shared file dependencies to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this request. Form, query string and cookie values
            ' are checked when first read, and values that look like markup raise
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Constant identifying this page type. ASP.NET uses it when validating view state, so view
        ''' state produced under a different value does not load here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1944585681
        End Function

        ''' <summary>
        ''' Hands the request to the base page, which runs the full lifecycle: FrameworkInitialize,
        ''' init, load, postback events and render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
