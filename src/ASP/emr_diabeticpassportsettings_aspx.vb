' Builds the page that edits a table of diabetic passport settings, one row per data item, and
' hands it to the base class EMR_DiabeticPassportSettings. FrameworkInitialize points the instance
' at a shared string resource and then builds the tree: a head of links and resource markup, and a
' form holding a ScriptManager, a progress message, a title, an UpdatePanel and a save button. The
' UpdatePanel contains a Repeater. Its item template gives each row hidden fields, text boxes and
' two selects, and their DataBinding handlers fill them from the item's columns when the repeater
' is data bound. The shared resource and file dependencies are loaded once by the first
' constructor and reused by every later instance, and the resource pointer must be set before any
' markup slice is cut from it.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' The page type for ~/EMR/DiabeticPassportSettings.aspx. Each builder below stores the control
    ''' it creates in an inherited member of the same name, such as Head1, rptTemplate or btSave, so
    ''' the base class's code can reach that control.
    ''' </summary>
    Public Class emr_diabeticpassportsettings_aspx
        Inherits Global.EMR_DiabeticPassportSettings

        ''' <summary>
        ''' The first constructed instance sets this to True after filling the two fields below.
        ''' While it is True, later constructors skip that work and reuse the shared values.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The page's string resource. Each instance points at it in FrameworkInitialize so that
        ''' CreateResourceBasedLiteralControl can cut markup out of it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' A wrapped list of the .aspx and .aspx.vb paths. FrameworkInitialize adds it to every
        ''' instance so that a change to either file causes the page to be rebuilt.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/EMR/DiabeticPassportSettings.aspx"
            ' The shared setup must finish before FrameworkInitialize runs, because
            ' FrameworkInitialize reads both __stringResource and __fileDependencies.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In VB, dependencies(1) sets the upper bound, not the length, so this array holds
                ' exactly two paths, at indexes 0 and 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/EMR/DiabeticPassportSettings.aspx"
                dependencies(1) = "~/EMR/DiabeticPassportSettings.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events such as Page_Load. The base
        ''' class must attach its handlers itself, with Handles clauses or AddHandler, or they never
        ''' run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The title's only child is a fixed literal, so the browser title never changes with the
        ''' data.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Diabetic Passport Settings"))
            Return title
        End Function

        ''' <summary>
        ''' The first of four stylesheet links. The head builder adds them in order, and that order
        ''' is the order the browser applies their rules.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Unlike the other three links, this one sets only rel and no type attribute.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' This link is added after the first resource slice, not alongside the other three, so the
        ''' markup in that slice renders between them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Fills the head in a fixed order. The two resource slices here start at offset 0 with
        ''' length 695, then at 695 with length 7119. Since 0+695=695 and 695+7119=7814, where the
        ''' repeater header's slice begins, each slice starts where the one before it ends. Changing
        ''' one length therefore moves the start of every slice after it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Me.Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = Me.__BuildControl__control2()
            Dim styleLink As HtmlLink, jqueryLink As HtmlLink, recordLink As HtmlLink, paginationLink As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            styleLink = Me.__BuildControl__control3()
            parser.AddParsedSubObject(styleLink)
            jqueryLink = Me.__BuildControl__control4()
            parser.AddParsedSubObject(jqueryLink)
            recordLink = Me.__BuildControl__control5()
            parser.AddParsedSubObject(recordLink)
            ' The third argument marks the slice as ASCII-only text. The slice covers offsets 0
            ' through 694 of the resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 695, True))
            paginationLink = Me.__BuildControl__control6()
            parser.AddParsedSubObject(paginationLink)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(695, 7119, True))
            Return head
        End Function

        ''' <summary>
        ''' The form builder adds this manager before any control that needs it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            Me.ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' Builds the content of the progress template. It runs each time the template is put into
        ''' a container, and it adds only static markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' No AssociatedUpdatePanelID is set, so this message shows during any asynchronous
        ''' postback on the page, including the btSave click that the panel's trigger makes
        ''' asynchronous.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim progress As New UpdateProgress()
            Me.updateProgress1 = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control7))
            progress.ID = "updateProgress1"
            Return progress
        End Function

        ''' <summary>
        ''' The heading div rendered above the table. Its text is fixed and nothing binds data into
        ''' it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivTitle() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Me.divTitle = div
            CType(div, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
            div.ID = "divTitle"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Diabetic Passport Settings"))
            Return div
        End Function

        ''' <summary>
        ''' The repeater header: one literal cut from offset 7814 with length 1821, so it ends at
        ''' 9635, where the form's next slice starts. It renders once, before the first item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7814, 1821, True))
        End Sub

        ''' <summary>
        ''' A DataBoundLiteralControl(2, 1) renders static part 0, then bound slot 0, then static
        ''' part 1. Here that opens the row and its 2% cell, writes the row number, and leaves the
        ''' cell open for the hidden fields that follow.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                            <tr class=""TableData"">" & vbCrLf & "                                <td style=""width: 2%;"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBinding__control11
            Return literal
        End Function

        ''' <summary>
        ''' ItemIndex counts from zero, so the fifth item (index 4) shows "5". The cast to
        ''' RepeaterItem throws InvalidCastException if this literal is bound anywhere other than
        ''' inside a repeater item.
        ''' </summary>
        Public Sub __DataBinding__control11(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            item = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Each RepeaterItem is a naming container. The same ID "hdnSlno" in every row therefore
        ''' renders with a distinct per-row client id and posted name, and code looking for this
        ''' field must search within one item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnSlno"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control12
            Return hidden
        End Function

        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            ' DataItem is Object, so the lookup is late-bound and needs a data item that takes a
            ' column-name indexer. A column missing from the source throws during DataBind. A
            ' DBNull or Nothing value becomes an empty string.
            hidden.Value = Convert.ToString(item.DataItem("DPN_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnName"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control13
            Return hidden
        End Function

        ''' <summary>
        ''' DPC_DESC also feeds the visible description cell through __DataBinding__control23, so
        ''' this hidden copy and the visible text start out the same.
        ''' </summary>
        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnType"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control14
            Return hidden
        End Function

        ''' <summary>
        ''' DGC_DESC reaches the page only through this hidden field; no visible cell shows it.
        ''' </summary>
        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DGC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnField"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control15
            Return hidden
        End Function

        ''' <summary>
        ''' hdnField and txtVitals both take DPC_VITALFIELD. The page's script copies what the user
        ''' types in the text box into the hidden copy, which the save reads.
        ''' </summary>
        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPC_VITALFIELD"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnOrder"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control16
            Return hidden
        End Function

        ''' <summary>
        ''' hdnOrder and txtOrder are both bound to DPN_ORDER. Only txtOrder can be edited; the page's
        ''' script copies an edit into hdnOrder, which the save reads.
        ''' </summary>
        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPN_ORDER"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Bound to the same DPN_SLNO column as hdnSlno, so after binding the two hidden fields in
        ''' a row hold equal values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnTempId"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPN_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnPdcode"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control18
            Return hidden
        End Function

        ''' <summary>
        ''' PD_CODE reaches the page only through this hidden field.
        ''' </summary>
        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("PD_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnSaved"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control19
            Return hidden
        End Function

        ''' <summary>
        ''' Reads a column named "saved" exactly as written. A data source without that column
        ''' throws during DataBind, as with every lookup here.
        ''' </summary>
        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("saved"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnRemoved"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control20
            Return hidden
        End Function

        ''' <summary>
        ''' Reads the "Removed" column. As with the other hidden fields, DBNull or Nothing becomes
        ''' an empty string.
        ''' </summary>
        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnResultType"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control21
            Return hidden
        End Function

        ''' <summary>
        ''' cmbResultType has no binding handler, so the row's stored DPC_ResultType value reaches
        ''' the page only in this hidden field.
        ''' </summary>
        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPC_ResultType"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnFieldType"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control22
            Return hidden
        End Function

        ''' <summary>
        ''' Likewise, the stored DPC_FIELDTYPE value reaches the page only here, because
        ''' cmbFieldType is never bound.
        ''' </summary>
        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            item = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("DPC_FIELDTYPE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Static part 0 closes the 2% cell and opens the 20% description cell. The bound slot
        ''' holds the description. Static part 1 closes that cell and opens the 25% cell that
        ''' txtProcedure fills.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 20%;"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 25%;"">" & vbCrLf & "                                     ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBinding__control23
            Return literal
        End Function

        ''' <summary>
        ''' A DBNull or missing value gives an empty string, which leaves the description cell blank
        ''' rather than failing.
        ''' </summary>
        Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            item = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.DataItem("DPC_DESC"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' The repeater prefixes the id per row, but the data-name attribute renders unchanged, so
        ''' every row's box carries the same data-name value, txtProcedure.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As HtmlInputText
            Dim input As New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtProcedure"
            CType(input, IAttributeAccessor).SetAttribute("data-name", "txtProcedure")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 98%;")
            CType(input, IAttributeAccessor).SetAttribute("pasteable", "")
            AddHandler input.DataBinding, AddressOf Me.__DataBinding__control24
            Return input
        End Function

        ''' <summary>
        ''' This box takes PDC_DESC, a different column from the DPC_DESC shown in the description
        ''' cell.
        ''' </summary>
        Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim input As HtmlInputText = CType(sender, HtmlInputText)
            item = CType(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(item.DataItem("PDC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Like txtProcedure, it carries a fixed data-name that stays the same in every row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputText
            Dim input As New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtVitals"
            CType(input, IAttributeAccessor).SetAttribute("data-name", "txtVitals")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 98%;")
            CType(input, IAttributeAccessor).SetAttribute("pasteable", "")
            AddHandler input.DataBinding, AddressOf Me.__DataBinding__control25
            Return input
        End Function

        ''' <summary>
        ''' Shares DPC_VITALFIELD with hdnField, so both start out with the same text.
        ''' </summary>
        Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim input As HtmlInputText = CType(sender, HtmlInputText)
            item = CType(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(item.DataItem("DPC_VITALFIELD"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The placeholder option with value N. It is added first, so a freshly rendered select
        ''' shows it as the selected option.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "N"
            option1.Text = "--Select--"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "V"
            option1.Text = "Result Value"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "R"
            option1.Text = "Result Date"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "B"
            option1.Text = "Bill Date"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "F"
            option1.Text = "GFR Formula"
            Return option1
        End Function

        ''' <summary>
        ''' The result-type select has five fixed options, N, V, R, B and F. No DataBinding handler
        ''' is attached, so on first render every row shows --Select--. After a postback, the select
        ''' keeps whatever option was posted for that row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As HtmlSelect
            Dim selectControl As New HtmlSelect()
            selectControl.TemplateControl = Me
            selectControl.ID = "cmbResultType"
            CType(selectControl, IAttributeAccessor).SetAttribute("style", "width: 96%;")
            Dim selectOption As ListItem = Me.__BuildControl__control27()
            Dim valueOption As ListItem, resultDateOption As ListItem, billDateOption As ListItem, formulaOption As ListItem
            Dim parser As IParserAccessor = selectControl
            parser.AddParsedSubObject(selectOption)
            valueOption = Me.__BuildControl__control28()
            parser.AddParsedSubObject(valueOption)
            resultDateOption = Me.__BuildControl__control29()
            parser.AddParsedSubObject(resultDateOption)
            billDateOption = Me.__BuildControl__control30()
            parser.AddParsedSubObject(billDateOption)
            formulaOption = Me.__BuildControl__control31()
            parser.AddParsedSubObject(formulaOption)
            Return selectControl
        End Function

        ''' <summary>
        ''' This list uses the same N placeholder. Option codes only mean something within their own
        ''' list: F is GFR Formula in cmbResultType but Text Area in cmbFieldType.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "N"
            option1.Text = "--Select--"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "T"
            option1.Text = "Text"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "D"
            option1.Text = "Date"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "C"
            option1.Text = "Check Box"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "L"
            option1.Text = "Drop Down"
            Return option1
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As ListItem
            Dim option1 As New ListItem()
            option1.Value = "F"
            option1.Text = "Text Area"
            Return option1
        End Function

        ''' <summary>
        ''' The field-type select has six fixed options and is never data bound. Its class value
        ''' ClsDropDownlis is rendered exactly as written.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As HtmlSelect
            Dim selectControl As New HtmlSelect()
            selectControl.TemplateControl = Me
            selectControl.ID = "cmbFieldType"
            CType(selectControl, IAttributeAccessor).SetAttribute("style", "width: 96%;")
            CType(selectControl, IAttributeAccessor).SetAttribute("class", "ClsDropDownlis")
            Dim selectOption As ListItem = Me.__BuildControl__control33()
            Dim textOption As ListItem, dateOption As ListItem, checkBoxOption As ListItem, dropDownOption As ListItem, textAreaOption As ListItem
            Dim parser As IParserAccessor = selectControl
            parser.AddParsedSubObject(selectOption)
            textOption = Me.__BuildControl__control34()
            parser.AddParsedSubObject(textOption)
            dateOption = Me.__BuildControl__control35()
            parser.AddParsedSubObject(dateOption)
            checkBoxOption = Me.__BuildControl__control36()
            parser.AddParsedSubObject(checkBoxOption)
            dropDownOption = Me.__BuildControl__control37()
            parser.AddParsedSubObject(dropDownOption)
            textAreaOption = Me.__BuildControl__control38()
            parser.AddParsedSubObject(textAreaOption)
            Return selectControl
        End Function

        ''' <summary>
        ''' Unlike txtProcedure and txtVitals, this box sets no data-name attribute.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As HtmlInputText
            Dim input As New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtDropdownData"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 96%;")
            CType(input, IAttributeAccessor).SetAttribute("pasteable", "")
            AddHandler input.DataBinding, AddressOf Me.__DataBinding__control39
            Return input
        End Function

        ''' <summary>
        ''' Fills the box from DPC_DROPDOWNDATA. DBNull gives an empty box.
        ''' </summary>
        Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim input As HtmlInputText = CType(sender, HtmlInputText)
            item = CType(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(item.DataItem("DPC_DROPDOWNDATA"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The order box is right-aligned inside a right-aligned 5% cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As HtmlInputText
            Dim input As New HtmlInputText()
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtOrder"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 96%;text-align: right;")
            CType(input, IAttributeAccessor).SetAttribute("pasteable", "")
            AddHandler input.DataBinding, AddressOf Me.__DataBinding__control40
            Return input
        End Function

        ''' <summary>
        ''' Converts using the current culture. A decimal order of 2.5 renders as "2,5" under a
        ''' comma-decimal culture, so any code that reads it back must parse with the same culture.
        ''' </summary>
        Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As RepeaterItem
            Dim input As HtmlInputText = CType(sender, HtmlInputText)
            item = CType(input.BindingContainer, RepeaterItem)
            input.Value = Convert.ToString(item.DataItem("DPN_ORDER"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Runs once per data item, so every row gets new instances of all these controls. The
        ''' order in which children are added fixes the cell layout. The cell widths
        ''' 2+20+25+15+10+10+13+5 add up to 100 percent.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim indexLiteral As DataBoundLiteralControl = Me.__BuildControl__control11()
            Dim hdnRemoved As HtmlInputHidden, hdnResultType As HtmlInputHidden, hdnFieldType As HtmlInputHidden
            Dim descLiteral As DataBoundLiteralControl
            Dim txtProcedure As HtmlInputText, txtVitals As HtmlInputText
            Dim cmbResultType As HtmlSelect, cmbFieldType As HtmlSelect
            Dim txtDropdownData As HtmlInputText, txtOrder As HtmlInputText
            Dim hdnSlno As HtmlInputHidden, hdnName As HtmlInputHidden, hdnType As HtmlInputHidden, hdnField As HtmlInputHidden, hdnOrder As HtmlInputHidden, hdnTempId As HtmlInputHidden, hdnPdcode As HtmlInputHidden, hdnSaved As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' The row number and all eleven hidden fields share the first 2% cell, separated only
            ' by whitespace literals.
            parser.AddParsedSubObject(indexLiteral)
            hdnSlno = Me.__BuildControl__control12()
            parser.AddParsedSubObject(hdnSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnName = Me.__BuildControl__control13()
            parser.AddParsedSubObject(hdnName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnType = Me.__BuildControl__control14()
            parser.AddParsedSubObject(hdnType)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnField = Me.__BuildControl__control15()
            parser.AddParsedSubObject(hdnField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnOrder = Me.__BuildControl__control16()
            parser.AddParsedSubObject(hdnOrder)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnTempId = Me.__BuildControl__control17()
            parser.AddParsedSubObject(hdnTempId)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnPdcode = Me.__BuildControl__control18()
            parser.AddParsedSubObject(hdnPdcode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnSaved = Me.__BuildControl__control19()
            parser.AddParsedSubObject(hdnSaved)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnRemoved = Me.__BuildControl__control20()
            parser.AddParsedSubObject(hdnRemoved)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnResultType = Me.__BuildControl__control21()
            parser.AddParsedSubObject(hdnResultType)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            hdnFieldType = Me.__BuildControl__control22()
            parser.AddParsedSubObject(hdnFieldType)
            ' This literal both closes the first cell and opens the description cell, so it has to
            ' come straight after the last hidden field.
            descLiteral = Me.__BuildControl__control23()
            parser.AddParsedSubObject(descLiteral)
            txtProcedure = Me.__BuildControl__control24()
            parser.AddParsedSubObject(txtProcedure)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 15%;"">"))
            txtVitals = Me.__BuildControl__control25()
            parser.AddParsedSubObject(txtVitals)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%; text-align: right;"">                                       " & vbCrLf & "                                    "))
            cmbResultType = Me.__BuildControl__control26()
            parser.AddParsedSubObject(cmbResultType)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 10%; text-align: right;"">" & vbCrLf & "                                     "))
            cmbFieldType = Me.__BuildControl__control32()
            parser.AddParsedSubObject(cmbFieldType)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width:13%; "">" & vbCrLf & "                                    "))
            txtDropdownData = Me.__BuildControl__control39()
            parser.AddParsedSubObject(txtDropdownData)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 5%; text-align: right;"">" & vbCrLf & "                                    "))
            txtOrder = Me.__BuildControl__control40()
            parser.AddParsedSubObject(txtOrder)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' The repeater footer. Its static text closes the table, and it renders once, after the
        ''' last item.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control41(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("                            " & vbCrLf & "                           " & vbCrLf & "                            </table>" & vbCrLf & "                        "))
        End Sub

        ''' <summary>
        ''' The repeater has only header, item and footer templates. With no alternating or
        ''' separator template, every data row is built by __BuildControl__control10.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrptTemplate() As Repeater
            Dim rpt As New Repeater()
            Me.rptTemplate = rpt
            rpt.TemplateControl = Me
            rpt.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
            rpt.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            rpt.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control41))
            rpt.ID = "rptTemplate"
            Return rpt
        End Function

        ''' <summary>
        ''' The panel's content is just the repeater between two whitespace literals, so an
        ''' asynchronous refresh of the panel re-renders the whole table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            Dim rpt As Repeater
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            rpt = Me.__BuildControlrptTemplate()
            parser.AddParsedSubObject(rpt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' btSave sits outside updPanel1. Without this trigger its ServerClick would post the whole
        ''' page. With it, the click becomes an asynchronous postback that refreshes only the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btSave"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control42(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = Me.__BuildControl__control43()
            __ctrl.Add(trigger)
        End Sub

        ''' <summary>
        ''' Builds the content template and adds the btSave trigger to the panel's Triggers
        ''' collection.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlupdPanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            Me.updPanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control8))
            panel.ID = "updPanel1"
            Me.__BuildControl__control42(panel.Triggers)
            Return panel
        End Function

        ''' <summary>
        ''' The button's ServerClick is the event that the panel trigger names. Its visible label is
        ''' the literal child, and no accesskey attribute is set on it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As HtmlButton
            Dim button As New HtmlButton()
            Me.btSave = button
            button.ID = "btSave"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton eventSave")
            CType(button, IAttributeAccessor).SetAttribute("style", "height: 30px;" & vbCrLf & "            width: 100px;")
            Dim parser As IParserAccessor = button
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            Save[Alt+S]"))
            Return button
        End Function

        ''' <summary>
        ''' Adds the form's children in render order: manager, progress message, title, a resource
        ''' slice, the panel, another slice, the save button, then the close button's markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim manager As ScriptManager
            Dim progress As UpdateProgress
            Dim title As HtmlGenericControl
            Dim panel As UpdatePanel
            Dim saveButton As HtmlButton
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is added first because UpdateProgress and UpdatePanel require a
            ' ScriptManager that appears before them in the control tree.
            manager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            progress = Me.__BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            title = Me.__BuildControldivTitle()
            parser.AddParsedSubObject(title)
            ' Cuts offsets 9635 through 10398 (length 764). The next slice starts at 10399 and
            ' runs 261 characters, to 10660.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9635, 764, True))
            panel = Me.__BuildControlupdPanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10399, 261, True))
            saveButton = Me.__BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            ' btClose is plain markup, not a server control. Server code cannot reference it, and
            ' it raises no server event.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <button id=""btClose"" class=""NewButton"" accesskey=""O"" style=""height: 30px; width: 100px;"">" & vbCrLf & "            Close[Alt+O]</button>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Builds the whole document: the doctype and html opening, the head, the body with the
        ''' form, then the closing tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As emr_diabeticpassportsettings_aspx)
            ' Runs before any control is created, so culture settings are in place by the time the
            ' binding handlers format values with CurrentCulture.
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html>" & vbCrLf))
            head = Me.__BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters here. The base setup runs first, then the resource pointer, then the tree
        ''' that reads from it, then the file dependencies and request validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, because every
            ' CreateResourceBasedLiteralControl call reads its slice through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation. Later reads of form, query string or cookie values
            ' throw HttpRequestValidationException when they hold markup-like input, such as a
            ' row's text box containing "<" characters.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value instead of computing one. The framework uses this value to tie
        ''' posted view state to the page type, so changing it makes view state from pages already
        ''' rendered fail validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -911803149
        End Function

        ''' <summary>
        ''' Only passes the context on to the base class's ProcessRequest.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
