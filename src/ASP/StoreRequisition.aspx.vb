Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' The page class for ~/Store/StoreRequisition.aspx. It does not declare the control fields that
''' the builder methods below assign, such as hdnPageState, Sel_Priority, RptrStoreRequestTable and
''' MsgButton, so they are inherited from NS_StoreRequisition. Each builder stores its new control
''' in that field before configuring it, so base-class code works on the live instance in the tree.
''' Implementing the IRequiresSessionState marker gives each request to this page read and write
''' access to session state.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class store_storerequisition_aspx
    Inherits NS_StoreRequisition
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared across every instance in the application domain. The once-only block in the
    ''' constructor therefore runs for the first page instance, and later instances skip it until
    ''' the domain restarts.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's static markup resource. FrameworkInitialize points each instance at it
    ''' before the tree is built. Every offset and length pair passed to
    ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString indexes into this one object.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' The wrapped dependency list is built once in the constructor. It is handed to
    ''' AddWrappedFileDependencies on each instance in FrameworkInitialize, so every page object
    ''' registers the same two files.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' A new page object is created for each request, so this constructor runs on every request.
    ''' Only the block guarded by __initialized is limited to the first run.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        ' This path places the page in the ~/Store/ folder. Every relative URL in this class is
        ' taken from there. For example, "../css/NSStyle.css" points at ~/css/NSStyle.css and
        ' "../Img/Edit.png" at ~/Img/Edit.png. Moving the page to a folder at a different depth
        ' changes where all of those paths land.
        Me.AppRelativeVirtualPath = "~/Store/StoreRequisition.aspx"
        ' The resource and the dependency list are built only once and stored in shared fields.
        ' All later instances reuse them.
        If Not __initialized Then
            ' ReadStringResource is called once for the whole domain. Later instances read their
            ' static markup from the same shared object rather than loading it again.
            __stringResource = Me.ReadStringResource()
            ' VB array sizes are upper bounds, so New String(1) {} has two slots, indexes 0 and 1,
            ' one for each file listed below.
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/Store/StoreRequisition.aspx"
            ' Both the markup file and the code file are listed, so editing either one invalidates
            ' the cached page.
            dependencies(1) = "~/Store/StoreRequisition.aspx.vb"
            ' The list is converted to the wrapped form once here, so each request only has to
            ' pass the already wrapped object to AddWrappedFileDependencies.
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared fields have been assigned, so an instance
            ' that finds it True also finds the resource and the dependency list filled in.
            __initialized = True
        End If
        ' This is set on every instance, outside the once-only block, because the property belongs
        ' to each request's Server object and is not shared.
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Returning False stops Page_Load-style methods from being wired up by name. Page
            ' event handlers have to be attached explicitly.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the page title. HtmlTitle takes the literal child as its text, so the browser title
    ''' reads "Store Requisition". Because the title sits inside the server-side head, Page.Title
    ''' reads and replaces this same text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim title As New HtmlTitle()
        Dim parser As IParserAccessor = title
        parser.AddParsedSubObject(New LiteralControl("Store Requisition"))
        Return title
    End Function

    ''' <summary>
    ''' HtmlLink has an Href property but no properties for rel or type. Those two are set as raw
    ''' attributes through IAttributeAccessor and are rendered exactly as written. The other four
    ''' link builders follow the same pattern.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        ' The href is relative to the page folder, so it resolves to ~/css/EMRPatientRecord.css.
        ' The same holds for NSStyle.css and EMRStyle.css in the next two builders.
        link.Href = "../css/EMRPatientRecord.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../css/NSStyle.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../css/EMRStyle.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim link As New HtmlLink()
        ' This path climbs out of ~/Store/ as well, so the theme file is looked up under
        ' ~/jqueryui/css/cupertino/.
        link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../CSS/jquery-DT-pagination.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    ''' <summary>
    ''' Assembles the server-side head. Children are added in the order they appear in the output:
    ''' the title, five stylesheet links, and then a span of static head markup taken from the
    ''' resource at offset 0 with length 524.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        ' Passing "head" as the tag name makes the control render as a <head> element. Because it
        ' is a server HtmlHead in the page tree, it becomes Page.Header, which Page.Title and
        ' theme stylesheets depend on.
        Dim head As New HtmlHead("head")
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(__BuildControl__control3())
        parser.AddParsedSubObject(__BuildControl__control4())
        parser.AddParsedSubObject(__BuildControl__control5())
        parser.AddParsedSubObject(__BuildControl__control6())
        ' The jQuery UI theme and the pagination stylesheet load after the site stylesheets. On
        ' rules of equal specificity, their rules win.
        parser.AddParsedSubObject(__BuildControl__control7())
        parser.AddParsedSubObject(__BuildControl__control8())
        ' The resource span is added after all the links, so whatever static markup it holds is
        ' written after them inside the head.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 524, True))
        Return head
    End Function

    ''' <summary>
    ''' A page can hold only one ScriptManager. This one is what UpdatePanel1 uses to turn postbacks
    ''' from inside the panel into partial, asynchronous requests.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim manager As New ScriptManager()
        ' The instance is stored in the page field before it is configured. The field then refers
        ' to the same control that is added to the tree.
        ScriptManager1 = manager
        manager.ID = "ScriptManager1"
        Return manager
    End Function

    ''' <summary>
    ''' The controls in div_PageStateValues are server-side hidden inputs, so their values make a
    ''' round trip. Whatever browser script or server code writes into Value is posted back and
    ''' loaded into the same field on the next request.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPageState() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnPageState = hidden
        ' Setting TemplateControl links the control to this page for URL resolution and template
        ' context. Most named controls built in this class do the same.
        hidden.TemplateControl = Me
        ' HtmlInputHidden already renders type="hidden". Setting the attribute again only writes
        ' the same value.
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnPageState"
        ' The page starts with state "I". hdnActionState has no initial value, so it posts back as
        ' an empty string until it is set.
        hidden.Value = "I"
        Return hidden
    End Function

    ''' <summary>
    ''' Empty defaults are assigned explicitly to this and the other blank state fields. Each
    ''' renders with an empty value attribute, and the browser posts it back as an empty string
    ''' rather than leaving it out.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnEdtDbSerialNo() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnEdtDbSerialNo = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnEdtDbSerialNo"
        hidden.Value = ""
        Return hidden
    End Function

    ''' <summary>
    ''' The ID is spelled hdnRequsetFrom. That exact spelling is both the inherited field name and
    ''' the client id, so scripts and server code must use it as written. It is a different field
    ''' from hdnReqFrom, which is built further down, and both are posted.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnRequsetFrom() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnRequsetFrom = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnRequsetFrom"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnOutletCode() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnOutletCode = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnOutletCode"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReqDocId() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnReqDocId = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReqDocId"
        hidden.Value = ""
        Return hidden
    End Function

    ''' <summary>
    ''' hdnReqType, hdnPriority and hdnReqTo each start with a one-letter code that matches the
    ''' first option of the corresponding select. The pairing holds only while each select's option
    ''' order stays as built below.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReqType() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnReqType = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReqType"
        ' "P" matches the first option of sel_ReqTyle ("Specific"). The hidden value agrees with
        ' the select's default only while that option stays first.
        hidden.Value = "P"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReqtBy() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnReqtBy = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReqtBy"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPriority() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnPriority = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnPriority"
        ' "H" matches the first option of Sel_Priority ("High"). Reordering the options breaks
        ' that agreement with this default.
        hidden.Value = "H"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReqTo() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnReqTo = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReqTo"
        ' "S" matches the first option of Sel_ReqTo ("Store"). It has to change together with that
        ' option order.
        hidden.Value = "S"
        Return hidden
    End Function

    ''' <summary>
    ''' hdnReqFrom is separate from hdnRequsetFrom. Both are posted with the form, so code that
    ''' reads one does not see changes made to the other.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReqFrom() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnReqFrom = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReqFrom"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPharCode() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnPharCode = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnPharCode"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnStoreCode() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnStoreCode = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnStoreCode"
        hidden.Value = ""
        Return hidden
    End Function

    ''' <summary>
    ''' Like the other state fields, hdnActionState is a server control, so its posted value is
    ''' loaded back even though it starts with no value.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnActionState() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hdnActionState = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnActionState"
        Return hidden
    End Function

    ''' <summary>
    ''' div_lblDocId is a server HtmlGenericControl with an ID, so server code can replace its
    ''' content. Because it sits inside UpdatePanel1, that content is re-rendered on every partial
    ''' postback. As built, it holds only a line break and indentation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_lblDocId() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_lblDocId = div
        div.TemplateControl = Me
        div.ID = "div_lblDocId"
        ' Value divs use the class bedshift_popup_txt2, and their label divs use
        ' bedshift_popup_txt1. The literal markup between fields adds a Clear div after each label
        ' and value pair.
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_lblsysdate() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_lblsysdate = div
        div.TemplateControl = Me
        div.ID = "div_lblsysdate"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' The option's value is "P" and its text is "Specific". The value, not the text, is what the
    ''' select posts back and what hdnReqType defaults to.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim item As New ListItem()
        item.Value = "P"
        item.Text = "Specific"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As ListItem
        Dim item As New ListItem()
        item.Value = "S"
        item.Text = "Stock"
        Return item
    End Function

    ''' <summary>
    ''' sel_ReqTyle is a server HtmlSelect, so its selected value is posted and loaded back into the
    ''' control. The hidden hdnReqType field is a separate copy that is not kept in step by anything
    ''' in this class.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlsel_ReqTyle() As HtmlSelect
        Dim selectControl As New HtmlSelect()
        sel_ReqTyle = selectControl
        selectControl.ID = "sel_ReqTyle"
        ' The class list has no effect on the server. Whatever Mandatory or jumpFocusToNext does
        ' has to come from stylesheets or page script.
        CType(selectControl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext")
        ' The tabindex values set the keyboard order: 1, 2 and 3 on the three selects, then 7 and
        ' 8 on the footer's text inputs, and 9 and 10 on the footer's add and clear buttons. No
        ' control in this class uses 4, 5 or 6.
        CType(selectControl, IAttributeAccessor).SetAttribute("tabindex", "1")
        Dim parser As IParserAccessor = selectControl
        parser.AddParsedSubObject(__BuildControl__control10())
        parser.AddParsedSubObject(__BuildControl__control11())
        Return selectControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_SelReqType() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_SelReqType = div
        div.TemplateControl = Me
        div.ID = "div_SelReqType"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(div, IAttributeAccessor).SetAttribute("style", "border: none")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(__BuildControlsel_ReqTyle())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' Only the codes H and L can be chosen here. H is the one code the history list tests for when
    ''' it shows HIGH.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim item As New ListItem()
        item.Value = "H"
        item.Text = "High"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim item As New ListItem()
        item.Value = "L"
        item.Text = "Low"
        Return item
    End Function

    ''' <summary>
    ''' Sel_Priority is built the same way as sel_ReqTyle: two ListItem children added in order, so
    ''' the first one, High, is what the browser selects when nothing else is set.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSel_Priority() As HtmlSelect
        Dim selectControl As New HtmlSelect()
        Sel_Priority = selectControl
        selectControl.ID = "Sel_Priority"
        CType(selectControl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext")
        CType(selectControl, IAttributeAccessor).SetAttribute("tabindex", "2")
        Dim parser As IParserAccessor = selectControl
        parser.AddParsedSubObject(__BuildControl__control12())
        parser.AddParsedSubObject(__BuildControl__control13())
        Return selectControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_SelPriority() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_SelPriority = div
        div.TemplateControl = Me
        div.ID = "div_SelPriority"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(div, IAttributeAccessor).SetAttribute("style", "border: none")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(__BuildControlSel_Priority())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' div_lblOutlet and div_lblReqUser are empty server divs, like div_lblDocId. They render only
    ''' whitespace unless server code fills them.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_lblOutlet() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_lblOutlet = div
        div.TemplateControl = Me
        div.ID = "div_lblOutlet"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_lblReqUser() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_lblReqUser = div
        div.TemplateControl = Me
        div.ID = "div_lblReqUser"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' Value "S" (Store) comes first, and that is the reason hdnReqTo defaults to "S".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As ListItem
        Dim item As New ListItem()
        item.Value = "S"
        item.Text = "Store"
        Return item
    End Function

    ''' <summary>
    ''' Pharmacy's value "P" is the same code the history binding compares ReqTo against when it
    ''' chooses the PharmDesc column over StoreDesc.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As ListItem
        Dim item As New ListItem()
        item.Value = "P"
        item.Text = "Pharmacy"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSel_ReqTo() As HtmlSelect
        Dim selectControl As New HtmlSelect()
        Sel_ReqTo = selectControl
        selectControl.ID = "Sel_ReqTo"
        CType(selectControl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext")
        CType(selectControl, IAttributeAccessor).SetAttribute("tabindex", "3")
        Dim parser As IParserAccessor = selectControl
        parser.AddParsedSubObject(__BuildControl__control14())
        parser.AddParsedSubObject(__BuildControl__control15())
        Return selectControl
    End Function

    ''' <summary>
    ''' Despite the "lbl" in its name, div_lblReqTo wraps the Sel_ReqTo select. Its ID is used as it
    ''' stands.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_lblReqTo() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_lblReqTo = div
        div.TemplateControl = Me
        div.ID = "div_lblReqTo"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(div, IAttributeAccessor).SetAttribute("style", "border: none")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(__BuildControlSel_ReqTo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' Unlike the other labels, which are plain literal markup, this label is a server control with
    ''' an ID. Its text "Requisition From (Store)" can therefore be replaced from code.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_reqFrom() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_reqFrom = div
        div.TemplateControl = Me
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        div.ID = "div_reqFrom"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Requisition From (Store)" & vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' div_SelReqFrom is the only select wrapper without a select inside it. As built, it renders
    ''' just whitespace.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_SelReqFrom() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        div_SelReqFrom = div
        div.TemplateControl = Me
        div.ID = "div_SelReqFrom"
        CType(div, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(div, IAttributeAccessor).SetAttribute("style", "border: none")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return div
    End Function

    ''' <summary>
    ''' Header template of the item table. It consists only of static resource markup at offset 524
    ''' with length 1703, and it is instantiated once per bind, before the first row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(524, 1703, True))
    End Sub

    ''' <summary>
    ''' The row-level hidden inputs have no field on the page. Each RepeaterItem gets its own copy,
    ''' which is reached with FindControl("hdnItemId") on that item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemId"
        ' The value is filled in during data binding, not at construction. On a postback without
        ' rebinding, the repeater rebuilds its rows and each hidden input takes its posted value
        ' instead.
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control18
        Return hidden
    End Function

    Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' CType throws InvalidCastException if this control is ever bound outside a RepeaterItem,
        ' for example after being moved out of the item template.
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' DataItem is reached through late binding with a string key. Each bound row must
        ' therefore expose a column with this exact name, or binding fails for that row.
        ' Convert.ToString turns DBNull into an empty string, so a null ItemSlno posts back as "".
        hidden.Value = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnDBSerialNo"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control19
        Return hidden
    End Function

    ''' <summary>
    ''' Binds the DbSerialNo column in the same way as hdnItemId. Every data row must supply that
    ''' column.
    ''' </summary>
    Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("DbSerialNo"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemCancel"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control20
        Return hidden
    End Function

    ''' <summary>
    ''' ItemCancel is bound the same way. The footer's matching field, hidFooterItemCancel, is not
    ''' bound and always starts at "I".
    ''' </summary>
    Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("ItemCancel"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnItemOrder"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control21
        Return hidden
    End Function

    Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("ItemOrder"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnMedCode"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control22
        Return hidden
    End Function

    ''' <summary>
    ''' A bound row carries its code in hdnMedCode, but a new entry in the footer carries it in
    ''' hdnFooterMedCode. Code that collects codes from both has to look up the two different IDs.
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("MedCode"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnMedName"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control23
        Return hidden
    End Function

    ''' <summary>
    ''' MedName is bound twice per row: into this hidden input, which posts back, and into the
    ''' visible cell through the row's data-bound literal, which does not.
    ''' </summary>
    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("MedName"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReoLevel"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control24
        Return hidden
    End Function

    ''' <summary>
    ''' ReoLevel, ReoQty and Qty also each appear twice in a row. The hidden copies are the only
    ''' ones that come back with the form.
    ''' </summary>
    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("ReoLevel"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnReoQty"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control25
        Return hidden
    End Function

    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("ReoQty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnQty"
        AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control26
        Return hidden
    End Function

    ''' <summary>
    ''' Qty is formatted with the current culture, so the posted hidden value uses the same decimal
    ''' separator as the visible cell.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As DataBoundLiteralControl
        ' The control takes 6 static strings and 5 bound strings, rendered alternately: static0,
        ' bound0, static1, … bound4, static5. The static count must always be one more than the
        ' bound count. static5 opens the cell that the edit button is rendered into.
        Dim literal As New DataBoundLiteralControl(6, 5)
        literal.TemplateControl = Me
        ' Static string 0 is only whitespace, so Slno is rendered in the first cell, right after
        ' the nine hidden inputs that precede this literal.
        literal.SetStaticString(0, vbCrLf & "                                        ")
        ' Each static string from 1 to 5 closes the previous cell and opens the next one. MedName
        ' goes into the left-aligned second cell, ReoLevel, ReoQty and Qty go into the
        ' right-aligned third to fifth cells, and string 5 opens the sixth cell.
        literal.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""text-align: Left; padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""text-align: right; padding-right: 20px;"">" & vbCrLf & "                                        ")
        literal.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""text-align: right; padding-right: 20px;"">" & vbCrLf & "                                        ")
        literal.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""text-align: right; padding-right: 10px;"">" & vbCrLf & "                                        ")
        literal.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class=''>" & vbCrLf & "                                        ")
        ' The bound strings are set only in the DataBinding handler. Until a bind happens, the row
        ' shows the static strings with nothing between them.
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control27
        Return literal
    End Function

    ''' <summary>
    ''' Indexes 0 to 4 cover the five bound slots declared in the constructor. Adding a sixth column
    ''' means raising that count as well, or SetDataBoundString(5, …) is out of range.
    ''' </summary>
    Public Sub __DataBind__control27(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        ' The values are formatted with the request's current culture. For example, a Qty of 1.5
        ' renders as "1,5" under a culture that uses a comma as the decimal separator, and ReqDate
        ' follows that culture's date pattern. Anything parsing these values back must use the
        ' same culture.
        literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(container.DataItem("MedName"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(container.DataItem("ReoLevel"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(3, Convert.ToString(container.DataItem("ReoQty"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(4, Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        ' The theme's stylesheet skin is applied right after construction. The properties assigned
        ' afterwards override any skin values.
        button.ApplyStyleSheetSkin(Me)
        button.ImageUrl = "../Img/Edit.png"
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        ' The ImageButton bubbles its Command event up to its RepeaterItem. RptrStoreRequestTable
        ' then raises ItemCommand with e.CommandName "EditRow", e.CommandArgument set to the row's
        ' ItemSlno, and e.Item set to that row.
        button.CommandName = "EditRow"
        button.CssClass = "NewButton"
        ' Each row repeats the same IDs. Every RepeaterItem is a naming container, so the rendered
        ' client ids still differ from row to row.
        button.ID = "DietListingimgEdit"
        button.ToolTip = "Edit Item"
        AddHandler button.DataBinding, AddressOf Me.__DataBinding__control28
        Return button
    End Function

    Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As EventArgs)
        Dim button As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(button.BindingContainer, RepeaterItem)
        ' Both item-row buttons carry ItemSlno as their argument, and EditRow and DeleteRow tell
        ' the two actions apart. The history buttons use the same command names with StoreReqSlno,
        ' so a handler has to know which repeater raised the command.
        button.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' The delete button is built like the edit button: skin first, then properties, then an
    ''' ItemSlno argument set at bind time. Only the CommandName, "DeleteRow", tells the two apart.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ID = "DietListingimgDelete"
        CType(button, IAttributeAccessor).SetAttribute("title", "Clear")
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 0px;" & vbCrLf & "                                            cursor: pointer;")
        button.CssClass = "NewButton"
        button.ImageUrl = "../Img/Clear.png"
        button.ToolTip = "Delete Row"
        button.CommandName = "DeleteRow"
        AddHandler button.DataBinding, AddressOf Me.__DataBinding__control29
        Return button
    End Function

    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As EventArgs)
        Dim button As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(button.BindingContainer, RepeaterItem)
        button.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template: one table row with seven cells. Cell 1 holds the nine hidden inputs and Slno.
    ''' Cells 2 to 5 hold MedName, ReoLevel, ReoQty and Qty, cell 6 holds the edit button, and cell
    ''' 7 holds the delete button. This matches the footer row's seven cells.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control17(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <tr>" & vbCrLf & "                                    <td class='' style=""text-align: left; padding-right: 4px;"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control18())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control19())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control20())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control21())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control22())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control23())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control24())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control25())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control26())
        ' No literal sits between the data-bound literal and the edit button, because the
        ' literal's last static string already opened the sixth cell that the button belongs in.
        parser.AddParsedSubObject(__BuildControl__control27())
        parser.AddParsedSubObject(__BuildControl__control28())
        ' Closes the edit cell and opens the seventh cell for the delete button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class=''>" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control29())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' The footer's inputs are not page fields either. When AddRow or ClearTxt is clicked, e.Item
    ''' in ItemCommand is the footer item, and FindControl on it reaches these controls.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidFootItemSlno"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidFooterDbSerialNo"
        ' The footer row's DbSerialNo starts as "NIL" and its cancel flag starts as "I". Together
        ' they describe a new, unsaved item, unlike the DbSerialNo values bound into existing
        ' rows.
        hidden.Value = "NIL"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidFooterItemCancel"
        hidden.Value = "I"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "HidFooterItemOrder"
        hidden.Value = ""
        Return hidden
    End Function

    ''' <summary>
    ''' txt_MedList is the only editable text field in the footer besides txt_Qty. It shares its
    ''' cell with hdnFooterMedCode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        CType(textBox, IAttributeAccessor).SetAttribute("type", "text")
        textBox.ID = "txt_MedList"
        CType(textBox, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList jumpFocusToNext")
        CType(textBox, IAttributeAccessor).SetAttribute("style", "width: 95%;")
        CType(textBox, IAttributeAccessor).SetAttribute("tabindex", "7")
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnFooterMedCode"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        CType(textBox, IAttributeAccessor).SetAttribute("type", "text")
        textBox.ID = "txt_ReqLevel"
        textBox.Value = "0"
        CType(textBox, IAttributeAccessor).SetAttribute("style", "width: 95%;" & vbCrLf & "                                            text-align: right; background-color: white;")
        ' Browsers do not submit disabled inputs. The value of txt_ReqLevel is never posted back,
        ' so the server cannot read it from the form.
        textBox.Disabled = True
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        CType(textBox, IAttributeAccessor).SetAttribute("type", "text")
        textBox.ID = "txt_ReoQty"
        textBox.Value = "0"
        CType(textBox, IAttributeAccessor).SetAttribute("style", "width: 95%; text-align: right;" & vbCrLf & "                                            background-color: white;")
        ' txt_ReoQty is disabled too, so its value is display-only and is not part of the posted
        ' form.
        textBox.Disabled = True
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As HtmlInputText
        Dim textBox As New HtmlInputText()
        textBox.TemplateControl = Me
        CType(textBox, IAttributeAccessor).SetAttribute("type", "text")
        ' Unlike the two disabled fields, txt_Qty gets no initial value, so an untouched footer
        ' posts Qty as an empty string.
        textBox.ID = "txt_Qty"
        CType(textBox, IAttributeAccessor).SetAttribute("class", "Mandatory jumpFocusToNext")
        CType(textBox, IAttributeAccessor).SetAttribute("style", "width: 95%; text-align: right;")
        CType(textBox, IAttributeAccessor).SetAttribute("tabindex", "8")
        ' The keypress filter runs in the browser. The posted txt_Qty value still arrives as free
        ' text and has to be parsed on the server.
        CType(textBox, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
        Return textBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ImageUrl = "../Img/OK.png"
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        ' The item table uses four command names: EditRow, DeleteRow, AddRow and ClearTxt. All of
        ' them arrive through the same ItemCommand event, so its handler has to branch on
        ' e.CommandName.
        button.CommandName = "AddRow"
        button.CssClass = "NewButton"
        button.ID = "StoreReqImagebtnAdd"
        button.ToolTip = "Add Item"
        ' The S suffix makes 9 a Short literal, because WebControl.TabIndex is an Int16. The clear
        ' button follows with 10S.
        button.TabIndex = 9S
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ImageUrl = "../Img/Clear.png"
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        button.CommandName = "ClearTxt"
        button.CssClass = "NewButton"
        button.ID = "StoreReqImagebtnClear"
        button.ToolTip = "Clear"
        button.TabIndex = 10S
        Return button
    End Function

    ''' <summary>
    ''' Footer template: a single entry row with seven cells. They hold four hidden inputs, then
    ''' txt_MedList with hdnFooterMedCode, txt_ReqLevel, txt_ReoQty, txt_Qty, the add button and the
    ''' clear button. It is built once per bind, after the last item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control30(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <tr>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control31())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control32())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control33())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control34())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""padding-left: 10px;"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control35())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control36())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right;padding-right:20px;"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control37())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right;padding-right:20px;"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control38())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align:right;padding-right:20px;"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control39())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class=''>" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control40())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class=''>" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control41())
        ' The footer closes </table> after the entry row. A Repeater renders its footer even when
        ' there are no items, so the add-item row is always present.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                </table>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptrStoreRequestTable() As Repeater
        Dim repeaterControl As New Repeater()
        RptrStoreRequestTable = repeaterControl
        repeaterControl.TemplateControl = Me
        ' The header template opens the item table and the footer template closes it. The two have
        ' to stay paired, or the markup that follows ends up inside the table.
        repeaterControl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control16))
        ' No AlternatingItemTemplate is set, so the Repeater uses this item template for every
        ' data row.
        repeaterControl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control17))
        repeaterControl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30))
        repeaterControl.ID = "RptrStoreRequestTable"
        Return repeaterControl
    End Function

    ''' <summary>
    ''' History header: static resource markup at offset 2227 with length 2394, rendered once before
    ''' the first history row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control42(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2227, 2394, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As DataBoundLiteralControl
        ' The 9 static strings and 8 bound strings interleave the same way. Static0 opens the row
        ' and static8 opens the cell for ListingimgEdit, so the row's <tr> comes from this literal
        ' and is closed in __BuildControl__control43.
        Dim literal As New DataBoundLiteralControl(9, 8)
        literal.TemplateControl = Me
        ' Static string 0 opens both the <tr> and the first cell, so RowSlno is the first cell's
        ' content.
        literal.SetStaticString(0, vbCrLf & "                                <tr>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                     <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(5, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(6, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        literal.SetStaticString(7, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""padding-left: 10px"">" & vbCrLf & "                                        ")
        ' Static string 8 closes the priority cell and opens a narrow cell for the edit button.
        ' The button is added right after this literal in the history item template.
        literal.SetStaticString(8, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1px"">" & vbCrLf & "                                        ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control44
        Return literal
    End Function

    ''' <summary>
    ''' Fills the eight bound slots in cell order: RowSlno, StoreReqSlno, SrNo, ReqUser, the Request
    ''' To label, a store or pharmacy description, ReqDate and the priority label. For example, a
    ''' row with ReqTo "P" and ReqPriprity "H" shows "Pharmacy", its PharmDesc and "HIGH". A row
    ''' with ReqTo "S" and ReqPriprity "L" shows "Store", its StoreDesc and "LOW".
    ''' </summary>
    Public Sub __DataBind__control44(ByVal sender As Object, ByVal e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.DataItem("RowSlno"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(container.DataItem("StoreReqSlno"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(container.DataItem("SrNo"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(3, Convert.ToString(container.DataItem("ReqUser"), CultureInfo.CurrentCulture))
        ' IIf evaluates both of its arguments before choosing one. On the next line this means
        ' every history row must contain both a PharmDesc column and a StoreDesc column, even
        ' though only one of them is shown. A ReqTo value other than "P" displays as Store.
        literal.SetDataBoundString(4, Convert.ToString(IIf(container.DataItem("ReqTo") = "P", "Pharmacy", "Store"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(5, Convert.ToString(IIf(container.DataItem("ReqTo") = "P", container.DataItem("PharmDesc"), container.DataItem("StoreDesc")), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(6, Convert.ToString(container.DataItem("ReqDate"), CultureInfo.CurrentCulture))
        ' Any priority value other than "H" displays as LOW. The column name ReqPriprity must
        ' match the data source exactly.
        literal.SetDataBoundString(7, Convert.ToString(IIf(container.DataItem("ReqPriprity") = "H", "HIGH", "LOW"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' The history edit button is built like the item table's edit button, including the "EditRow"
    ''' name, but it lives in RptrStoreReqHistory. Its clicks therefore arrive through that
    ''' repeater's ItemCommand.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ImageUrl = "../Img/Edit.png"
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
        button.CommandName = "EditRow"
        button.CssClass = "NewButton"
        button.ID = "ListingimgEdit"
        button.ToolTip = "Edit Request"
        AddHandler button.DataBinding, AddressOf Me.__DataBinding__control45
        Return button
    End Function

    Public Sub __DataBinding__control45(ByVal sender As Object, ByVal e As EventArgs)
        Dim button As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(button.BindingContainer, RepeaterItem)
        ' The argument is the requisition serial StoreReqSlno, not an item serial. Edit and delete
        ' from the history list therefore act on a whole request.
        button.CommandArgument = Convert.ToString(container.DataItem("StoreReqSlno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As ImageButton
        Dim button As New ImageButton()
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ID = "ListingimgDelete"
        CType(button, IAttributeAccessor).SetAttribute("title", "Clear")
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 0px;" & vbCrLf & "                                            cursor: pointer;")
        button.CssClass = "NewButton"
        button.ImageUrl = "../Img/Clear.png"
        button.ToolTip = "Delete Request"
        button.CommandName = "DeleteRow"
        AddHandler button.DataBinding, AddressOf Me.__DataBinding__control46
        Return button
    End Function

    Public Sub __DataBinding__control46(ByVal sender As Object, ByVal e As EventArgs)
        Dim button As ImageButton = CType(sender, ImageButton)
        Dim container As RepeaterItem = CType(button.BindingContainer, RepeaterItem)
        button.CommandArgument = Convert.ToString(container.DataItem("StoreReqSlno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' History item template: one row of ten cells. The data-bound literal supplies the &lt;tr&gt;
    ''' and eight data cells and opens the ninth cell, then come the edit button, the tenth cell
    ''' with the delete button, and the closing &lt;/tr&gt;.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(__BuildControl__control44())
        parser.AddParsedSubObject(__BuildControl__control45())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""width: 1px"">" & vbCrLf & "                                        "))
        parser.AddParsedSubObject(__BuildControl__control46())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control47(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </table>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptrStoreReqHistory() As Repeater
        Dim repeaterControl As New Repeater()
        RptrStoreReqHistory = repeaterControl
        repeaterControl.TemplateControl = Me
        repeaterControl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control42))
        repeaterControl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control43))
        ' This footer only closes the history table that the header template opened.
        repeaterControl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control47))
        repeaterControl.ID = "RptrStoreReqHistory"
        Return repeaterControl
    End Function

    ''' <summary>
    ''' viewList is an HtmlInputButton of type "button", and the only behaviour set on it is the
    ''' client onclick attribute. Nothing in this class attaches a server-click handler to it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlviewList() As HtmlInputButton
        Dim button As New HtmlInputButton()
        viewList = button
        button.TemplateControl = Me
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        button.ID = "viewList"
        button.Value = "View Previous"
        CType(button, IAttributeAccessor).SetAttribute("style", "padding: 5px; height: 37px; width: 100px;")
        ' ChagePageView is a client-side function name and must match the script exactly as
        ' spelled.
        CType(button, IAttributeAccessor).SetAttribute("onclick", "ChagePageView()")
        Return button
    End Function

    ''' <summary>
    ''' SaveButton is a standard Button, which submits the form. Because it sits inside
    ''' UpdatePanel1, the submit becomes an asynchronous postback and its Click event fires on the
    ''' server during that partial request.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSaveButton() As Button
        Dim button As New Button()
        SaveButton = button
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ID = "SaveButton"
        button.Text = "Save"
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 5px;" & vbCrLf & "                        height: 37px; width: 100px;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlMsgButton() As Button
        Dim button As New Button()
        MsgButton = button
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me)
        button.ID = "MsgButton"
        button.Text = ""
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        ' MsgButton is hidden and has no text. It is rendered only so the script written around
        ' its ClientID has a server button to act on.
        CType(button, IAttributeAccessor).SetAttribute("Style", "padding: 5px;" & vbCrLf & "                        height: 37px; width: 100px; top: 0px; left: 0px; display: none")
        Return button
    End Function

    ''' <summary>
    ''' Content template of UpdatePanel1. It builds everything inside SummaryDiv in page order: the
    ''' hidden state fields, the labelled header fields, the item table, the history table and
    ''' finally the action buttons.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal container As Control)
        Dim parser As IParserAccessor = container
        ' The entry form and the history list are siblings inside SummaryDiv, and only one of them
        ' is visible at a time.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""SummaryDiv"">" & vbCrLf & "                <div id=""div_PageStateValues"">" & vbCrLf & "                    "))
        ' The hidden state fields come first in div_PageStateValues, ahead of every visible field,
        ' so they are present in the markup before anything that might read them.
        parser.AddParsedSubObject(__BuildControlhdnPageState())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ' hdnEdtDbSerialNo starts empty, and the other store, pharmacy and outlet codes are empty
        ' until filled in. Code that reads them has to handle "".
        parser.AddParsedSubObject(__BuildControlhdnEdtDbSerialNo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnRequsetFrom())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnOutletCode())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnReqDocId())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnReqType())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnReqtBy())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnPriority())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnReqTo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnReqFrom())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnPharCode())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlhdnStoreCode())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     "))
        parser.AddParsedSubObject(__BuildControlhdnActionState())
        ' This span and the other CreateResourceBasedLiteralControl calls copy static markup out
        ' of the page's string resource by offset and length. The spans run end to end in page
        ' order: 0+524 = 524, 524+1703 = 2227, 2227+2394 = 4621, 4621+386 = 5007, 5007+312 = 5319,
        ' 5319+372 = 5691, 5691+273 = 5964, and 5964+344 = 6308. Changing the length of one span
        ' shifts the offset of every span after it.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4621, 386, True))
        parser.AddParsedSubObject(__BuildControldiv_lblDocId())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""bedshift_popup_txt1"">" & vbCrLf & "                            Date" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_lblsysdate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""bedshift_popup_txt1"">" & vbCrLf & "                            Requisition Type" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        ' The three select wrappers are added in tab order: request type with tabindex 1, priority
        ' with 2, and later the Request To select with 3.
        parser.AddParsedSubObject(__BuildControldiv_SelReqType())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""bedshift_popup_txt1"">" & vbCrLf & "                            Priority" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_SelPriority())
        ' This span and the one at the start of the summary block hold markup between the labelled
        ' fields. They are part of the offset chain noted above.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5007, 312, True))
        parser.AddParsedSubObject(__BuildControldiv_lblOutlet())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""bedshift_popup_txt1"">" & vbCrLf & "                            Requested By" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_lblReqUser())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""bedshift_popup_txt1"">" & vbCrLf & "                            Request To" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_lblReqTo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_reqFrom())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldiv_SelReqFrom())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5319, 372, True))
        ' The item repeater sits inside the entry form part of SummaryDiv. Its own header and
        ' footer templates supply the table's opening and closing tags.
        parser.AddParsedSubObject(__BuildControlRptrStoreRequestTable())
        ' The history list starts hidden. The viewList button's client handler switches between it
        ' and the entry form without a postback.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""div_PreviousReqListing"" style=""display: none"">" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlRptrStoreReqHistory())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5691, 273, True))
        ' The action area renders viewList, SaveButton, the plain Close input and MsgButton, in
        ' that order, after the history block.
        parser.AddParsedSubObject(__BuildControlviewList())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlSaveButton())
        ' Close is plain HTML rather than a server control, so it raises no server-side event.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input name=""CloseButton"" type=""button"" class=""NewButton"" id=""CloseButton"" value="" Close""" & vbCrLf & "                        style=""padding: 5px; height: 37px; width: 100px;"" />" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlMsgButton())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' UpdateMode and ChildrenAsTriggers keep their defaults, Always and True. Any postback from a
    ''' control inside, such as Save or a repeater command, is therefore handled asynchronously and
    ''' refreshes the whole panel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim panel As New UpdatePanel()
        UpdatePanel1 = panel
        ' Every hidden state field, both repeaters and the buttons are inside this
        ' ContentTemplate. Values changed on the server during a partial postback are therefore
        ' re-rendered to the browser along with the panel.
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
        panel.ID = "UpdatePanel1"
        Return panel
    End Function

    ''' <summary>
    ''' The form holds the ScriptManager and the UpdatePanel, so every server control that posts
    ''' back is inside it. A page can have only one server-side form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlStoreRequisition() As HtmlForm
        Dim form As New HtmlForm()
        StoreRequisition = form
        form.ID = "StoreRequisition"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5964, 344, True))
        ' The ScriptManager is added before the UpdatePanel because the panel requires a
        ' ScriptManager that appears earlier on the page.
        parser.AddParsedSubObject(__BuildControlScriptManager1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControlUpdatePanel1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal ctrl As store_storerequisition_aspx)
        ' InitializeCulture runs before any control is created, so the culture-dependent
        ' formatting in the bindings uses the culture it sets.
        InitializeCulture()
        Dim parser As IParserAccessor = ctrl
        ' The head is added before the form. Adding any other top-level control changes the
        ' indexes that __Render__control1 uses.
        parser.AddParsedSubObject(__BuildControl__control2())
        parser.AddParsedSubObject(__BuildControlStoreRequisition())
        ' With a render delegate set, the page's children are not rendered automatically. Only
        ' controls that __Render__control1 renders explicitly reach the output, so a new top-level
        ' control also has to be rendered there.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Renders the page by hand: the doctype and &lt;html&gt; opening, the head, the first UTF-8
    ''' resource span, MsgButton's client id, the second span, the form, and then the closing tags.
    ''' Because this method opens neither &lt;body&gt; nor the markup before the form, both must
    ''' come from the two resource spans.
    ''' </summary>
    Private Sub __Render__control1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The doctype is written directly rather than through a control, so it is the first thing
        ' in the response.
        writer.Write(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        ' Controls(0) is the head and Controls(1) is the form, because __BuildControlTree adds
        ' them in that order. Adding, removing or reordering top-level controls changes these
        ' indexes.
        parameterContainer.Controls(0).RenderControl(writer)
        ' The two UTF-8 spans written during render continue the same chain: 6308+11939 = 18247
        ' and 18247+5556 = 23803. The MsgButton client id is written between them.
        Me.WriteUTF8ResourceString(writer, 6308, 11939, True)
        ' The button's ClientID is written instead of a fixed id, so the page script always refers
        ' to the id ASP.NET actually renders for MsgButton. MsgButton must exist before this
        ' point, and it does because the tree is built in FrameworkInitialize.
        writer.Write(MsgButton.ClientID)
        Me.WriteUTF8ResourceString(writer, 18247, 5556, True)
        parameterContainer.Controls(1).RenderControl(writer)
        ' Closes the body and the document after the form. These closing tags are the last output
        ' of the page.
        writer.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' FrameworkInitialize runs before the Init stage, so the whole control tree, including every
    ''' inherited control field, exists before any Init or Load handler runs.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base call runs first, so the base page's own setup is finished before the resource
        ' pointer is set and the tree is built.
        MyBase.FrameworkInitialize()
        ' The resource pointer has to be set before __BuildControlTree runs. Every
        ' CreateResourceBasedLiteralControl call reads from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' The two files are registered on every instance, because each page object keeps its own
        ' dependency list.
        AddWrappedFileDependencies(__fileDependencies)
        ' This turns on request validation. From here on, reading a form or query value that
        ' contains markup-like input throws HttpRequestValidationException. That covers the hidden
        ' fields and the footer text boxes on postback.
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a constant that is the same for every instance of this page type. The page framework
    ''' uses it to identify this control hierarchy when it checks view state, so it must not vary
    ''' between requests.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -987805345
    End Function

    ''' <summary>
    ''' Passes the request straight to the base page, which runs FrameworkInitialize and then the
    ''' rest of the page lifecycle.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
