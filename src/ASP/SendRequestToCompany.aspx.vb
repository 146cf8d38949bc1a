' Builds the server controls and rendered HTML of a popup page that shows an insurance request
' with patient, policy and doctor details, and lets the user set a status, enter remarks and query
' text, attach files and send or review queries. FrameworkInitialize drives construction: it
' points the page at a shared string resource, then __BuildControlTree builds the form, whose
' builder calls one small builder per control and places literal markup between them, some of it
' read from slices of that resource. Most builders also store the new control in a page field so
' other page code can reach it. The update panel's contents, including a file grid filled row by
' row through DataBinding handlers, are built from a template rather than directly. Rendering is
' replaced by a delegate that writes resource text around JavaScript-encoded request values and
' the grid's client ID, then renders the form.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports CylazaFx40.Mediware.CAS.Domain

Namespace ASP
''' <summary>
''' The class implements IRequiresSessionState, a marker interface with no members, so ASP.NET loads
''' session state with read and write access before this page runs; removing it would leave
''' HttpContext.Session unavailable during the request.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class insurance_sendrequesttocompany_aspx
    Inherits NS_DischargeRequest
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Set by the first constructor that runs, and guards the one-time loading of the string
    ''' resource and the file-dependency list; being Shared, it covers every instance of this page
    ''' class in the application domain, not one request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Handle to the page's string resource. FrameworkInitialize points each instance at it before
    ''' any control is built, because both CreateResourceBasedLiteralControl and
    ''' WriteUTF8ResourceString read text from it by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list holding the page's .aspx and code file paths, attached to every instance in
    ''' FrameworkInitialize so that a change to either file is tracked as a dependency of the page.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs once per request, since a new page instance serves each request; only the work inside
    ''' the __initialized check is shared across requests.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' The app-relative path fixes the folder the page lives in, so relative URLs such as
        ' ../img/delete.png are resolved from the Insurance folder, one level up into img.
        Me.AppRelativeVirtualPath = "~/Insurance/SendRequestToCompany.aspx"
        ' Only the first instance reads the resource and builds the dependency list; after
        ' __initialized is True, later instances reuse the Shared fields and skip this block.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Dim dependencies(1) declares two elements, indexes 0 and 1, for the markup file and
            ' its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/Insurance/SendRequestToCompany.aspx"
            dependencies(1) = "~/Insurance/SendRequestToCompany.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds, so 30000000 allows about 347 days (30000000 /
        ' 86400 ≈ 347.2). It sits outside the one-time block and is assigned on every
        ' construction.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off the automatic wiring of handlers by name such as Page_Load, so any
    ''' page event handler has to be attached explicitly with Handles or AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the ScriptManager that the UpdatePanel further down depends on; the form builder adds
    ''' it as the form's first control so it is in place before the panel is created.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box for the first field in the left column. It starts with only a whitespace literal
    ''' as content; the label text beside it is static markup from the resource slice the form
    ''' builder adds just before it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_pId() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_pId = ctrl
        ctrl.ID = "divLbl_pId"
        ' Through IAttributeAccessor the class attribute goes straight into the control's
        ' Attributes and renders verbatim; bedshift_popup_txt2 marks value boxes, while
        ' bedshift_popup_txt1 is used on label boxes.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The whitespace literal becomes the div's only child; setting InnerHtml or InnerText
        ' later clears the child controls and replaces them with the new content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Insurance Company label; same construction as divLbl_pId,
    ''' stored in divLbl_InsComp.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_InsComp() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_InsComp = ctrl
        ctrl.ID = "divLbl_InsComp"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Policy Name label, built the same way and stored in
    ''' divLbl_PolicyName.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_PolicyName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_PolicyName = ctrl
        ctrl.ID = "divLbl_PolicyName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Policy No label, built the same way and stored in
    ''' divLbl_PolicyNo.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_PolicyNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_PolicyNo = ctrl
        ctrl.ID = "divLbl_PolicyNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box for No. of Days. In the form builder no Clear div follows it, so the Requested
    ''' Date label and value come straight after it, unlike the fields above that each end with a
    ''' Clear div.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_NoOfDays() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_NoOfDays = ctrl
        ctrl.ID = "divLbl_NoOfDays"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Requested Date label, stored in divLbl_ReqDate; the form
    ''' builder follows it with a 6px Clear spacer before the status row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_ReqDate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_ReqDate = ctrl
        ctrl.ID = "divLbl_ReqDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Label box holding the fixed text Status, styled as a label (bedshift_popup_txt1) and kept as
    ''' a server control in Div1 rather than as static markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv1() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div1 = ctrl
        ctrl.ID = "Div1"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Status" & vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "S"
        item.Text = "Sent"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "I"
        item.Text = "Int. Query Asked"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "E"
        item.Text = "Int. Query Replied"
        Return item
    End Function

    ''' <summary>
    ''' Status drop-down. Its three options are added in order S, I, E, and that order is the index
    ''' order seen through SelectedIndex.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlop_Status() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        op_Status = ctrl
        ctrl.ID = "op_Status"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory")
        ' HtmlSelect renders its name attribute from UniqueID, so this Name value does not reach
        ' the HTML; the same "D1" on qryAskTo therefore does not merge the two lists' posted
        ' values.
        ctrl.Name = "D1"
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
        ' The red left border and the Mandatory class are only styling hooks here; nothing in this
        ' class checks that a status was chosen.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border-left:3px solid red;")
        ' An empty value still renders the autofocus attribute, and browsers treat its presence
        ' alone as true, so focus goes to the status list on load.
        CType(ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(__BuildControl__control2())
        parser.AddParsedSubObject(__BuildControl__control3())
        parser.AddParsedSubObject(__BuildControl__control4())
        Return ctrl
    End Function

    ''' <summary>
    ''' Wraps the status drop-down in a value box with its border removed; the list itself becomes
    ''' the middle child between two whitespace literals.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv2() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div2 = ctrl
        ctrl.ID = "Div2"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlop_Status())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Remarks box with 50 columns and 5 rows. Unlike the two query boxes it has no Mandatory
    ''' class.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRemarks() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtRemarks = ctrl
        ctrl.ID = "txtRemarks"
        ctrl.Cols = 50
        ctrl.Rows = 5
        ' maxlength is a plain HTML attribute, so the 500-character limit is applied by the
        ' browser; this builder sets nothing on the server side for the posted length.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
        Return ctrl
    End Function

    ''' <summary>
    ''' Label box with the fixed text Query Asked, placed before txt_queryasked by the form builder.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv7() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div7 = ctrl
        ctrl.ID = "Div7"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Query Asked" & vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Query text box, 50 by 5, marked with the Mandatory class and the same 500-character browser
    ''' limit as the remarks box.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_queryasked() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txt_queryasked = ctrl
        ctrl.ID = "txt_queryasked"
        ctrl.Cols = 50
        ctrl.Rows = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        ' Several controls share tabindex 5; browsers visit elements with equal tabindex in
        ' document order, so the order of the builder calls in the form decides the tab order
        ' among them.
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
        Return ctrl
    End Function

    ''' <summary>
    ''' Label box with the fixed text Query Asked To, placed before the qryAskTo list.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv9() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div9 = ctrl
        ctrl.ID = "Div9"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Query Asked To" & vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "I"
        item.Text = "Insurance"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "D"
        item.Text = "Doctor"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "N"
        item.Text = "Nurse"
        Return item
    End Function

    ''' <summary>
    ''' Drop-down for the query target, holding the three options in the order I, D, N.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlqryAskTo() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        qryAskTo = ctrl
        ctrl.ID = "qryAskTo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2")
        ' As on op_Status, the rendered name comes from UniqueID, so this "D1" has no effect on
        ' what the browser posts.
        ctrl.Name = "D1"
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "6")
        ' Carries the red left border like op_Status but not the Mandatory class, so any script
        ' keyed on that class treats the two lists differently.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border-left: 3px solid red;")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(__BuildControl__control5())
        parser.AddParsedSubObject(__BuildControl__control6())
        parser.AddParsedSubObject(__BuildControl__control7())
        Return ctrl
    End Function

    ''' <summary>
    ''' Unlike Div2, which wraps the status list, this wrapper uses the label class
    ''' bedshift_popup_txt1 while holding a value control; only the border is removed.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv10() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div10 = ctrl
        ctrl.ID = "Div10"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlqryAskTo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Label for a date inside divExtnd. ApplyStyleSheetSkin runs before the other properties so
    ''' that values set here win over any skin from the page's style sheet theme.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblDate() As Label
        Dim ctrl As Label = New Label()
        lblDate = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: #076BAD; font-weight: bold")
        ' Fixed at 73 by 17 pixels; lblAmount and lblDays below set only the 73-pixel width and
        ' leave height to content.
        ctrl.Width = New Unit(73, UnitType.Pixel)
        ctrl.Height = New Unit(17, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Amount label inside divExtnd, skinned first and given the same inline colour and bold weight
    ''' as lblDate.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblAmount() As Label
        Dim ctrl As Label = New Label()
        lblAmount = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblAmount"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: #076BAD; font-weight: bold")
        ctrl.Width = New Unit(73, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Number-of-days label inside divExtnd, built the same way as lblAmount.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblDays() As Label
        Dim ctrl As Label = New Label()
        lblDays = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblDays"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "color: #076BAD; font-weight: bold")
        ctrl.Width = New Unit(73, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a small table inside a div. Its opening markup is the resource slice at offset 0,
    ''' length 256; the literals after each label close a cell and open the next, and the last one
    ''' closes the row and table.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivExtnd() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divExtnd = ctrl
        ctrl.ID = "divExtnd"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The resource slices are read back to back: 0+256 gives 256, where the update panel's
        ' first slice starts, and each later slice starts where the previous one ends, up to
        ' 17781+9730 = 27511 in the render method.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 256, True))
        parser.AddParsedSubObject(__BuildControllblDate())
        ' Text in these literals is raw HTML; changing a label's position means keeping these
        ' </td> and <td> fragments balanced with the markup in the resource slice.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>Amount :" & vbCrLf & "                            "))
        parser.AddParsedSubObject(__BuildControllblAmount())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>No:of Days :"))
        parser.AddParsedSubObject(__BuildControllblDays())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Right-column value box placed after the static Patient Name label; the right column is
    ''' opened by the literal that closes the left column.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_PatientName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_PatientName = ctrl
        ctrl.ID = "divLbl_PatientName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static TPA Name label, stored in divLbl_TpaName.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_TpaName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_TpaName = ctrl
        ctrl.ID = "divLbl_TpaName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Policy Type label, stored in divLbl_PolicyType.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_PolicyType() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_PolicyType = ctrl
        ctrl.ID = "divLbl_PolicyType"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Value box placed after the static Doctor Name label, stored in div_DoctorName.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_DoctorName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        div_DoctorName = ctrl
        ctrl.ID = "div_DoctorName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Requested amount box, right-aligned and limited to 15% width so figures line up on the right
    ''' edge.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_ReqAmnt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_ReqAmnt = ctrl
        ctrl.ID = "divLbl_ReqAmnt"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align:right; width: 15%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Bed number box limited to 15% width, with the default alignment.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_BedNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        div_BedNo = ctrl
        ctrl.ID = "div_BedNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Despite its name this is a div, not a text input, so nothing typed into it is posted; its
    ''' fixed 45px height with overflow auto makes long reasons scroll inside the box.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtReason() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        txtReason = ctrl
        ctrl.ID = "txtReason"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 45px; overflow: auto;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' File picker at 45% of its container's width. TabIndex is a Short property, hence CShort(5).
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_fileupload() As FileUpload
        Dim ctrl As FileUpload = New FileUpload()
        txt_fileupload = ctrl
        ' The skin is applied before ID, width and style are set, so those explicit values
        ' override the theme.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txt_fileupload"
        ctrl.Width = New Unit(45, UnitType.Percentage)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "border-color: #C3C1C1;")
        ctrl.TabIndex = CShort(5)
        Return ctrl
    End Function

    ''' <summary>
    ''' Server button that submits the form and posts back; this builder attaches no Click handler,
    ''' and SupportAutoEvents is False, so any handler must be attached by other page code.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtn_upload() As Button
        Dim ctrl As Button = New Button()
        btn_upload = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btn_upload"
        ctrl.Text = "Upload"
        ctrl.CssClass = "NewButton"
        ctrl.TabIndex = CShort(5)
        ctrl.ToolTip = "Upload file"
        Return ctrl
    End Function

    ''' <summary>
    ''' Attachment icon whose title says View Claim Form while Alt says View Attachment; the class
    ''' viewattach cssBlink is a styling and script hook, and absolute positioning takes it out of
    ''' the flow next to the upload button.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlImgClaim() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        ImgClaim = ctrl
        ' A relative Src is left as written, so the browser resolves it against the page URL in
        ' the Insurance folder.
        ctrl.Src = "../img/view_attachment.png"
        ctrl.ID = "ImgClaim"
        ctrl.Alt = "View Attachment"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "View Claim Form")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 2%; position: absolute;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "viewattach cssBlink")
        Return ctrl
    End Function

    ''' <summary>
    ''' Container for the file picker, upload button and attachment icon, 60% wide and pushed right
    ''' by a 30% left margin; the children are added in that order, which is their visual order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControld() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        d = ctrl
        ctrl.ID = "d"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%; margin-left: 30%;")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControltxt_fileupload())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlbtn_upload())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    &nbsp;" & vbCrLf & "                   " & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlImgClaim())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty label shown in bold inside a right-aligned box; it has no text until other code sets
    ''' Text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllbltypeNames() As Label
        Dim ctrl As Label = New Label()
        lbltypeNames = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbltypeNames"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field posted with the form; its value survives postbacks through the posted data
    ''' rather than view state alone.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidSelectedDate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidSelectedDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSelectedDate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Label box with the fixed text Query Replied, the last labelled field before the update
    ''' panel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv8() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div8 = ctrl
        ctrl.ID = "Div8"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Query Replied" & vbCrLf & "                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Reply box, 50 by 5, Mandatory, limited to 500 characters by the browser, with tabindex 6 so
    ''' it follows the tabindex-5 controls.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_queryreplied() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txt_queryreplied = ctrl
        ctrl.ID = "txt_queryreplied"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.Cols = 50
        ctrl.Rows = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "6")
        Return ctrl
    End Function

    ''' <summary>
    ''' First server control inside the update panel. Controls built from the panel's template set
    ''' TemplateControl to this page explicitly so that they resolve URLs and event wiring against
    ''' it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivDetails() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divDetails = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divDetails"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Link that posts back instead of navigating: href javascript:void(0) suppresses navigation,
    ''' and onclick raises a postback with '_a_claim' as event target.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl_a_claim() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        _a_claim = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "_a_claim"
        ctrl.HRef = "javascript:void(0);"
        ' The event target string has to match the anchor's UniqueID for ASP.NET to route the
        ' postback to it as a ServerClick; renaming the ID without changing this string breaks
        ' that routing.
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "__doPostBack('_a_claim', '');")
        Return ctrl
    End Function

    ''' <summary>
    ''' Second postback link, built like _a_claim but targeting '_a_file'.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl_a_file() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        _a_file = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "_a_file"
        ctrl.HRef = "javascript:void(0);"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "__doPostBack('_a_file', '');")
        Return ctrl
    End Function

    ''' <summary>
    ''' Row style for the file grid. The alternating-row builder below sets the same class and
    ''' height, so these two builders give odd and even rows no visible difference.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "grdItemStyle"
        __ctrl.Height = New Unit(30, UnitType.Pixel)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "grdItemStyle"
        __ctrl.Height = New Unit(30, UnitType.Pixel)
    End Sub

    ''' <summary>
    ''' The header row gets only the 30-pixel height, keeping the theme or CSS class for its other
    ''' styling.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.Height = New Unit(30, UnitType.Pixel)
    End Sub

    ''' <summary>
    ''' Pager texts and NumericFirstLast mode only show when paging is on; this builder leaves
    ''' AllowPaging at its default, which is off.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(ByVal __ctrl As PagerSettings)
        __ctrl.FirstPageText = "First"
        __ctrl.LastPageText = "Last"
        __ctrl.Mode = PagerButtons.NumericFirstLast
        __ctrl.NextPageText = "Next"
        __ctrl.PreviousPageText = "Prev."
    End Sub

    ''' <summary>
    ''' Class pgr is applied to the pager row if one is rendered.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "pgr"
    End Sub

    ''' <summary>
    ''' First grid column, bound to SlNo; a BoundField HTML-encodes its text by default, and the
    ''' header is narrowed to 2% of the table width.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As BoundField
        Dim field As BoundField = New BoundField()
        field.DataField = "SlNo"
        field.HeaderStyle.Width = New Unit(2, UnitType.Percentage)
        field.HeaderText = "#Slno"
        Return field
    End Function

    ''' <summary>
    ''' Per-row text input showing the file name. Its ID repeats in every row, but each GridViewRow
    ''' is a naming container, so the rendered IDs and names differ per row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_cl_filename"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-wrap: normal; border: none; background: none")
        ' The DataBinding handler fills the box when the row binds; without it the box would stay
        ' empty because nothing else sets its value.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control18
        Return ctrl
    End Function

    ''' <summary>
    ''' Runs once per row during DataBind. BindingContainer is the row, which implements
    ''' IDataItemContainer; DataItem("sfpath") is a late-bound lookup by column name, so the bound
    ''' data must expose sfpath, and Convert.ToString turns DBNull into an empty string.
    ''' </summary>
    Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("sfpath"), CultureInfo.CurrentCulture)
        ' The same path goes into title, so hovering shows the full text even when the borderless
        ' box cuts it off.
        CType(target, IAttributeAccessor).SetAttribute("title", Convert.ToString(container.DataItem("sfpath"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Template instantiation method for the File Name column: called for each data row with that
    ''' row's cell as __ctrl, and it adds the text box between two whitespace literals.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control17(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control18())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' File Name column at 40% width for both header and items; its content comes from the template
    ''' built by __BuildControl__control17.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As TemplateField
        Dim field As TemplateField = New TemplateField()
        ' Passing Nothing as the extract method means this template supports only one-way binding;
        ' no values are read back out of the rows into the data source.
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control17), Nothing)
        field.HeaderText = "File Name"
        field.HeaderStyle.Width = New Unit(40, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(40, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Link to the stored file, opening in a new browser tab because of target _blank.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As HtmlAnchor
        Dim ctrl As HtmlAnchor = New HtmlAnchor()
        ctrl.TemplateControl = Me
        ctrl.Target = "_blank"
        ctrl.ID = "sfilepath"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        ' The image inside is plain literal markup, not a server control, so its id imgview is
        ' repeated unchanged in every row.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    <img id=""imgview"" src=""../img/Attach.png"" alt="""" style=""width: 20px"" title=""View File"" />"))
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control21
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the row's link href from the sfilepath column; a missing value becomes an empty href
    ''' through Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlAnchor = CType(sender, HtmlAnchor)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.HRef = Convert.ToString(container.DataItem("sfilepath"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hid_cl_filepath"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control22
        Return ctrl
    End Function

    ''' <summary>
    ''' Keeps the same sfilepath in a hidden field, so the row's path is posted with the form when a
    ''' postback happens.
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("sfilepath"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Template instantiation for the link column: the anchor, spacing literals, then the hidden
    ''' path field, in that order inside each row's cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control21())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                                " & vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control22())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Narrow, untitled link column, 2% wide for header and items.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control20), Nothing)
        field.HeaderStyle.Width = New Unit(2, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(2, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Delete icon with the class filedelete as a hook; it has no binding and no server event, so
    ''' deleting has to be handled outside this builder.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        ctrl.TemplateControl = Me
        ctrl.ID = "imgdelete"
        ctrl.Src = "../img/delete.png"
        ctrl.Alt = ""
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Delete File")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "filedelete")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control24(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control25())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                                " & vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Narrow, untitled column holding the delete icon, 2% wide.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control24), Nothing)
        field.HeaderStyle.Width = New Unit(2, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(2, UnitType.Percentage)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidIqcSlno_cl"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control28
        Return ctrl
    End Function

    ''' <summary>
    ''' Stores the row's IQC_SLNO value in a hidden field so it is posted along with the row.
    ''' </summary>
    Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("IQC_SLNO"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control27(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control28())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    ''' <summary>
    ''' Column of 1% width whose cells hold only the hidden IQC_SLNO field, so it shows nothing
    ''' visible.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control27), Nothing)
        field.HeaderStyle.Width = New Unit(1, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(1, UnitType.Percentage)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidseq_cl"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control31
        Return ctrl
    End Function

    ''' <summary>
    ''' Stores the row's IDN_SEQUENCE value in a hidden field in the same way.
    ''' </summary>
    Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("IDN_SEQUENCE"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control30(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control31())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30), Nothing)
        field.HeaderStyle.Width = New Unit(1, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(1, UnitType.Percentage)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidslno"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control34
        Return ctrl
    End Function

    ''' <summary>
    ''' Puts the row's SlNo into a hidden field as well; the first column shows the same value as
    ''' text, but only this copy is posted back.
    ''' </summary>
    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("SlNo"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        parser.AddParsedSubObject(__BuildControl__control34())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As TemplateField
        Dim field As TemplateField = New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control33), Nothing)
        field.HeaderStyle.Width = New Unit(1, UnitType.Percentage)
        field.ItemStyle.Width = New Unit(1, UnitType.Percentage)
        Return field
    End Function

    ''' <summary>
    ''' Columns are added in this order, which fixes their position in each row: SlNo, File Name,
    ''' link, delete, then the three hidden-value columns. The header widths add up to 2 + 40 + 2 +
    ''' 2 + 1 + 1 + 1 = 49% of the table.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(ByVal __ctrl As DataControlFieldCollection)
        __ctrl.Add(__BuildControl__control15())
        __ctrl.Add(__BuildControl__control16())
        __ctrl.Add(__BuildControl__control19())
        __ctrl.Add(__BuildControl__control23())
        __ctrl.Add(__BuildControl__control26())
        __ctrl.Add(__BuildControl__control29())
        __ctrl.Add(__BuildControl__control32())
    End Sub

    ''' <summary>
    ''' File list grid inside the update panel; its ClientID is written into the page script by the
    ''' render method.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlgridclaimfile_list() As GridView
        Dim ctrl As GridView = New GridView()
        gridclaimfile_list = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "gridclaimfile_list"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "border-collapse: inherit; text-align: left; margin-top: 5px; padding-top: 0px")
        ' With AutoGenerateColumns False, only the seven fields added by __BuildControl__control14
        ' appear, whatever columns the data source holds.
        ctrl.AutoGenerateColumns = False
        ctrl.BorderStyle = BorderStyle.None
        ctrl.CellPadding = 4
        ctrl.CssClass = "CommonTable dataTable"
        ctrl.GridLines = GridLines.None
        ctrl.Width = New Unit(100, UnitType.Percentage)
        ' The style builders receive the grid's existing style and pager objects and set
        ' properties on them rather than replacing them, so defaults not set here remain.
        __BuildControl__control9(ctrl.RowStyle)
        __BuildControl__control10(ctrl.AlternatingRowStyle)
        __BuildControl__control11(ctrl.HeaderStyle)
        __BuildControl__control12(ctrl.PagerSettings)
        __BuildControl__control13(ctrl.PagerStyle)
        __BuildControl__control14(ctrl.Columns)
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden client-side button, type button, so clicking it submits nothing by itself; its click
    ''' has to be raised from script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnreload_cl() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnreload_cl = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnreload_cl"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    ''' <summary>
    ''' Another hidden script-only button, built like btnreload_cl.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtngrdreload_cl() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btngrdreload_cl = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btngrdreload_cl"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    ''' <summary>
    ''' Another hidden script-only button, built like btnreload_cl.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtngrdreload_rmcl() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btngrdreload_rmcl = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btngrdreload_rmcl"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    ''' <summary>
    ''' Another hidden script-only button, built like btnreload_cl.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnreload_opstatus() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnreload_opstatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnreload_opstatus"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    ''' <summary>
    ''' Label box hidden by inline display:none until something changes its style.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivlbl_Discharge() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divlbl_Discharge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        ctrl.ID = "divlbl_Discharge"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Discharge reason values are R, E, T, Q and O; E here is unrelated to E in the status list.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "R"
        item.Text = "Recovered"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "E"
        item.Text = "Expired"
        Return item
    End Function

    ''' <summary>
    ''' The Text has a trailing space, which is rendered as part of the option text; the posted
    ''' Value T is unaffected.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "T"
        item.Text = "Transfer to Other Hospital "
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "Q"
        item.Text = "Discharge On Request"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "O"
        item.Text = "Others"
        Return item
    End Function

    ''' <summary>
    ''' The discharge-reason list is hidden itself and also sits inside lbl_DischargeReason, which
    ''' is hidden too, so both styles must be changed for it to appear.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlop_DischargeReason() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        op_DischargeReason = ctrl
        ctrl.ID = "op_DischargeReason"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; display: none")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(__BuildControl__control35())
        parser.AddParsedSubObject(__BuildControl__control36())
        parser.AddParsedSubObject(__BuildControl__control37())
        parser.AddParsedSubObject(__BuildControl__control38())
        parser.AddParsedSubObject(__BuildControl__control39())
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_DischargeReason() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        lbl_DischargeReason = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lbl_DischargeReason"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        parser.AddParsedSubObject(__BuildControlop_DischargeReason())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field starting as ReqDis; on postback the posted value replaces this initial one.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtChangeEvent() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        txtChangeEvent = ctrl
        ctrl.TemplateControl = Me
        ' HtmlInputHidden renders its name from UniqueID, so this Name assignment does not change
        ' the posted field name.
        ctrl.Name = "txtChangeEvent"
        ctrl.ID = "txtChangeEvent"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = "ReqDis"
        Return ctrl
    End Function

    ''' <summary>
    ''' Server submit button hidden with display:none; it posts back only if clicked through script
    ''' or by its access key.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As Button
        Dim ctrl As Button = New Button()
        btSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("name", "SaveButton")
        ctrl.ID = "btSave"
        ctrl.Text = "Send [Alt + S]"
        ' Both this button and btnSave use access key S; browsers differ in which element gets
        ' focus or a click when two share a key.
        ctrl.AccessKey = "S"
        ctrl.ToolTip = "Send request"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Visible send button of type button, so it does not submit the form on its own; its caption
    ''' says Save while its title says Send request.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSave() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnSave = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton FooterButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "S")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Send request")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "7")
        ctrl.Value = "Save [Alt + S]"
        Return ctrl
    End Function

    ''' <summary>
    ''' Queries button, also of type button with no server event, using access key Q and tabindex 8.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnQueries() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnQueries = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton FooterButton")
        ctrl.ID = "btnQueries"
        ctrl.Value = "Queries [Alt + Q]"
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "Q")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Queries and replies")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "8")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden value fields inside the update panel; each is posted with the form, so values set in
    ''' the browser reach the server on the next postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPreReqStatus() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnPreReqStatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPreReqStatus"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDoCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnDoCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDoCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPtNo() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnPtNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPtNo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_doctor() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_doctor = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_doctor"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnpatyp() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnpatyp = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnpatyp"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_vsc_slno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_vsc_slno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_vsc_slno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_pattype() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_pattype = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_pattype"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_patientno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_patientno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_patientno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnSlno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnSlno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_opstatus() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_opstatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_opstatus"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnQueryAttachFile() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnQueryAttachFile = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnQueryAttachFile"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnClaimFile() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnClaimFile = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnClaimFile"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    ''' <summary>
    ''' Two hidden fields with matching names, built the same way and stored in separate page
    ''' fields.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnCheckFileUploaded1() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnCheckFileUploaded1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnCheckFileUploaded1"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnCheckFileUploaded2() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnCheckFileUploaded2 = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnCheckFileUploaded2"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidFolderName() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidFolderName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidFolderName"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidphyslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidphyslno = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidphyslno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnlblC() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnlblC = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnlblC"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblFile() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        lblFile = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblFile"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblClaim() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        lblClaim = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblClaim"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnFIleTypes() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnFIleTypes = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnFIleTypes"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdndecimal() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdndecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndecimal"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content of the update panel, added as children of the panel's template container. Resource
    ''' slices 256/752, 1008/417 and 1425/291 supply the static markup between the server controls
    ''' and continue back to back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(256, 752, True))
        parser.AddParsedSubObject(__BuildControldivDetails())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1008, 417, True))
        parser.AddParsedSubObject(__BuildControl_a_claim())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        parser.AddParsedSubObject(__BuildControl_a_file())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1425, 291, True))
        parser.AddParsedSubObject(__BuildControlgridclaimfile_list())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        parser.AddParsedSubObject(__BuildControlbtnreload_cl())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        parser.AddParsedSubObject(__BuildControlbtngrdreload_cl())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        parser.AddParsedSubObject(__BuildControlbtngrdreload_rmcl())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        parser.AddParsedSubObject(__BuildControlbtnreload_opstatus())
        ' This literal closes spans and a div opened in the resource slices above, then opens the
        ' right-hand column; the markup only balances together with those slices.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & vbCrLf & vbCrLf & "                            " & vbCrLf & "                        </span>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    <div class=""bedshift_popup_rht"">" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControldivlbl_Discharge())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControllbl_DischargeReason())
        ' After the Clear div, this opens the footer toolbar that holds txtChangeEvent, the
        ' buttons and all the hidden fields that follow.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    <div class=""Clear"">" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    <div class=""ToolDiv LGBorder FooterTools"">" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControltxtChangeEvent())
        ' The Close button is static HTML, not a server control, so page code has no field for it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        <input name=""CloseButton"" type=""button"" class=""NewButton FooterButton"" id=""CloseButton"" value="" Close [Alt + O]""" & vbCrLf & "                            accesskey=""O"" title=""Close"" tabindex=""8"" />" & vbCrLf & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlbtSave())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlbtnSave())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlbtnQueries())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        <input type=""hidden"" id=""ViewMode"" />" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnPreReqStatus())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnDoCode())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnPtNo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdn_doctor())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnpatyp())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdn_vsc_slno())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdn_pattype())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdn_patientno())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnSlno())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdn_opstatus())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnQueryAttachFile())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnClaimFile())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnCheckFileUploaded1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnCheckFileUploaded2())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhidFolderName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhidphyslno())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnlblC())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControllblFile())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControllblClaim())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdnFIleTypes())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControlhdndecimal())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' The panel's template is built only when the panel instantiates it, so the page fields set
    ''' inside __BuildControl__control8, such as gridclaimfile_list, stay Nothing until then.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        UpdatePanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
        ctrl.ID = "UpdatePanel1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the page's single form and everything in it, alternating server controls with literal
    ''' markup in document order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDischargeRequest() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        DischargeRequest = ctrl
        ctrl.ID = "DischargeRequest"
        Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        ' The ScriptManager comes first inside the form so it exists before the UpdatePanel added
        ' at the end.
        parser.AddParsedSubObject(__BuildControlScriptManager1())
        ' Static markup from the resource slice at 1716, length 529, opening the left column
        ' before the first value box; 1716 + 529 = 2245, where the render method's first slice
        ' starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1716, 529, True))
        parser.AddParsedSubObject(__BuildControldivLbl_pId())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Insurance Company" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_InsComp())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Policy Name" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_PolicyName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Policy No" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_PolicyNo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    No. of Days" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_NoOfDays())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Requested Date" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_ReqDate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"" style=""height: 6px;"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv2())
        ' Ends the status row with a Clear div and adds the static Remarks label ahead of
        ' txtRemarks.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>                                " & vbCrLf & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Remarks" & vbCrLf & "                </div>                " & vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtRemarks())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""height: 12px"" class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv7())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxt_queryasked())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""height: 12px"" class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv9())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv10())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""height: 12px"" class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivExtnd())
        ' Closes the left column and opens the right-hand column, starting with the static Patient
        ' Name label.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            <div class=""bedshift_popup_rht"">" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Patient Name" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_PatientName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    TPA Name" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_TpaName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Policy Type" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_PolicyType())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Doctor Name" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldiv_DoctorName())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Requested Amount" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldivLbl_ReqAmnt())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Bed No" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControldiv_BedNo())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"" style=""height: 2px;"">" & vbCrLf & "                </div>" & vbCrLf & "                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                    Reason" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxtReason())
        ' Static File Attachment label placed ahead of the file upload container d.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""Clear"" style=""height: 1px"">" & vbCrLf & "                </div>" & vbCrLf & "                " & vbCrLf & "               " & vbCrLf & vbCrLf & "                <div class=""bedshift_popup_txt1 "">" & vbCrLf & "                    File Attachment" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControld())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                <div class=""bedshift_popup_txt1"" style=""width: 80%; text-align: right;"">" & vbCrLf & "                    " & vbCrLf & "                    <b>" & vbCrLf & "                        "))
        parser.AddParsedSubObject(__BuildControllbltypeNames())
        parser.AddParsedSubObject(New LiteralControl("</b>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlhidSelectedDate())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""height: 12px"" class=""Clear"">" & vbCrLf & "                </div>               " & vbCrLf & vbCrLf & "                <div style=""height: 12px"" class=""Clear"">" & vbCrLf & "                </div>" & vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControlDiv8())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        parser.AddParsedSubObject(__BuildControltxt_queryreplied())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            <div class=""Clear"">" & vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            "))
        ' The update panel is the last server control in the form, after both columns have been
        ' closed.
        parser.AddParsedSubObject(__BuildControlUpdatePanel1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <!--SummaryDiv""-->" & vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Entry point for building the page's controls; the form becomes the page's only parsed child,
    ''' and rendering is handed to a delegate.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As insurance_sendrequesttocompany_aspx)
        ' Runs before any control is created, so culture settings apply while the tree is built.
        InitializeCulture()
        Dim form As HtmlForm = __BuildControlDischargeRequest()
        Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        parser.AddParsedSubObject(form)
        ' With a render delegate set, the page draws itself through __Render__control1 rather than
        ' by rendering its children in turn.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the page HTML: resource slices 2245/2637, 4882/1735, 6617/8322, 14939/2842 and
    ''' 17781/9730, each starting where the previous one ends, with request values and the grid's
    ''' client ID between them.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 2245, 2637, True)
        ' Request(...) looks the key up across the query string, form, cookies and server
        ' variables. JavaScriptStringEncode escapes quotes and backslashes, so ReqNo = 12'3 is
        ' written as 12\'3 and stays inside the surrounding script string.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("ReqNo")))
        Me.WriteUTF8ResourceString(__w, 4882, 1735, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        ' These fragments show the values sit inside single-quoted script strings joined into a
        ' query string, so Pt_No=P1, IpNo=I2 yield ...P1&IpNo=I2&DoCode=... in the script.
        __w.Write("' + '&IpNo=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
        __w.Write("' + '&DoCode=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + '&AdmitDate=' + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
        Me.WriteUTF8ResourceString(__w, 6617, 8322, True)
        ' The grid's ClientID is written into the script so it can find the grid element; changing
        ' the grid's ID or container changes this value automatically.
        __w.Write(gridclaimfile_list.ClientID)
        Me.WriteUTF8ResourceString(__w, 14939, 2842, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Status")))
        Me.WriteUTF8ResourceString(__w, 17781, 9730, True)
        ' Controls(0) is the form, the only child added in __BuildControlTree, so all server
        ' controls render here, between the resource text and the closing tags.
        parameterContainer.Controls(0).RenderControl(__w)
        ' The closing body and html tags come last, after the form has rendered.
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Order matters: the string resource pointer must be set before the tree is built, since the
    ''' builders read literal slices from it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the .aspx and code file as dependencies of this page, using the list prepared
        ' once in the constructor.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for this request, so reading form or query values later
        ' checks them and throws an exception on potentially dangerous input.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed number that identifies this page type's control layout; it does not depend
    ''' on the instance.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -714560477
    End Function

    ''' <summary>
    ''' Passes the request straight to the base page, which runs the page life cycle, including
    ''' FrameworkInitialize and rendering.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
