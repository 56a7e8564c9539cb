' Builds and renders the control tree of a web page that shows surgery details for approval. The
' page holds patient and surgery label divs, claim and file upload inputs, a status drop-down with
' approval code and date, query and remark text areas, two initially hidden e-mail and SMS panels,
' and an UpdatePanel with the save button and a bank of hidden fields. FrameworkInitialize points
' the page at its shared string resource, and __BuildControlTree then creates the form through a
' chain of builder functions. Each builder creates one control, stores it in the page field of the
' same name and sets its properties; container builders also add children between slices of
' literal markup. Rendering goes through __Render__control1, which writes the surrounding markup,
' inserts JavaScript-encoded request values and then renders the form.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP

    ''' <summary>
    ''' Page type for ~/Insurance/SurgeryDetailsViewToApprove.aspx, layered on NS_DischargeRequest;
    ''' implementing IRequiresSessionState makes ASP.NET load the user's session with read/write
    ''' access for every request to this page, so concurrent requests from the same session are
    ''' serialized on the session lock.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class insurance_surgerydetailsviewtoapprove_aspx
        Inherits Global.NS_DischargeRequest
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared across all instances. It is set only after the string resource and dependency
        ''' list have been stored, so only the first constructed page reads them and later pages
        ''' skip straight past the block.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Resource object handed to SetStringResourcePointer in FrameworkInitialize; every
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call slices markup out of
        ''' it, so it must be filled before any page builds its tree.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the page's two source paths, attached to each response in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the page's virtual path and, once per type, loads the shared resource and
        ''' dependency list, then raises the script timeout for the current request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set first because relative URLs on child controls resolve against this path; for
            ' example "../img/view_attachment.png" on the images resolves from ~/Insurance/ to
            ' ~/img/view_attachment.png.
            Me.AppRelativeVirtualPath = "~/Insurance/SurgeryDetailsViewToApprove.aspx"
            ' Only the first construction reaches the body; the flag is set last, after both
            ' shared values are stored.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In Visual Basic the bound is the upper index, so dependencies(1) declares two
                ' slots, 0 and 1, exactly the two paths assigned below.
                Dim dependencies(1) As String
                dependencies(0) = "~/Insurance/SurgeryDetailsViewToApprove.aspx"
                dependencies(1) = "~/Insurance/SurgeryDetailsViewToApprove.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is set on every construction, not just the
            ' first, so each request to this page gets the raised limit; ASP.NET applies it only
            ' when debug compilation is off.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic binding of Page_Load-style methods by name, so any
        ''' page event handler has to be attached explicitly to run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The ScriptManager is required by the UpdatePanel added later in the same form; it must
        ''' be in the tree before the panel initializes, which is why the form builder adds it
        ''' first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' This and the seven divLbl_ builders that follow share one shape: a div with a display
        ''' class and only whitespace inside, so any value shown in it has to be set at runtime,
        ''' which replaces that whitespace child.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_pId() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_pId = ctrl
            ctrl.ID = "divLbl_pId"
            ' HtmlGenericControl has no CssClass property, so the class goes through
            ' IAttributeAccessor and is rendered verbatim as the class attribute.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_PatientName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_PatientName = ctrl
            ctrl.ID = "divLbl_PatientName"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_Surgery() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_Surgery = ctrl
            ctrl.ID = "divLbl_Surgery"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_Doctor() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_Doctor = ctrl
            ctrl.ID = "divLbl_Doctor"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_NS() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_NS = ctrl
            ctrl.ID = "divLbl_NS"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_SurgDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_SurgDate = ctrl
            ctrl.ID = "divLbl_SurgDate"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_IPNo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_IPNo = ctrl
            ctrl.ID = "divLbl_IPNo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_BookDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_BookDate = ctrl
            ctrl.ID = "divLbl_BookDate"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Claim-form file picker; it sits directly in the form rather than in the UpdatePanel, so
        ''' the button next to it causes a full postback, which is what lets the browser send the
        ''' selected file; a file input inside an async partial postback is not uploaded.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlclaim_fileupload() As FileUpload
            Dim ctrl As New FileUpload()
            claim_fileupload = ctrl
            ' The theme skin is applied before the explicit property assignments, so the ID, width
            ' and style set below override any skin values.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "claim_fileupload"
            ' Renders as width:60% of the containing table cell.
            ctrl.Width = New Unit(60.0R, UnitType.Percentage)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "border-color: #C3C1C1;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Upload button for the claim file; like the picker it is a direct child of the form, so
        ''' clicking it submits the whole form including the file.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_claimfile() As Button
            Dim ctrl As New Button()
            btn_claimfile = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_claimfile"
            ctrl.Text = "Upload"
            ctrl.CssClass = "NewButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' Clickable icon beside the claim upload; the title and alt text are plain attributes, and
        ''' the two space-separated classes in the class attribute are both applied.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlImgClaim() As HtmlImage
            Dim ctrl As New HtmlImage()
            ImgClaim = ctrl
            ' Relative to the page path set in the constructor, so this resolves to
            ' ~/img/view_attachment.png.
            ctrl.Src = "../img/view_attachment.png"
            ctrl.ID = "ImgClaim"
            ctrl.Alt = "View Attachment"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "View Claim Form")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "height: 25px;float:right; ")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "viewattach cssBlink")
            Return ctrl
        End Function

        ''' <summary>
        ''' Starts empty; its text is the only place a list of names can appear next to the claim
        ''' picker, styled small and italic.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllbltypeNames() As Label
            Dim ctrl As New Label()
            lbltypeNames = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lbltypeNames"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 11px !important; font-style: italic;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Second upload group, built the same way as the claim group: this picker, btn_upload, the
        ''' ImageFile icon and lblFileNames2 sit in the adjacent cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_fileupload() As FileUpload
            Dim ctrl As New FileUpload()
            txt_fileupload = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txt_fileupload"
            ctrl.Width = New Unit(60.0R, UnitType.Percentage)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "border-color: #C3C1C1;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_upload() As Button
            Dim ctrl As New Button()
            btn_upload = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_upload"
            ctrl.Text = "Upload"
            ctrl.CssClass = "NewButton"
            Return ctrl
        End Function

        ''' <summary>
        ''' View icon for the second upload; it carries the same image and classes as ImgClaim but a
        ''' different title.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlImageFile() As HtmlImage
            Dim ctrl As New HtmlImage()
            ImageFile = ctrl
            ctrl.Src = "../img/view_attachment.png"
            ctrl.ID = "ImageFile"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("target", "_blank")
            ctrl.Alt = "View Attachment"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "View File")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "float:right; height:24px; position: relative;")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "viewattach cssBlink")
            Return ctrl
        End Function

        ''' <summary>
        ''' Empty label beneath the second upload, styled like lbltypeNames.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblFileNames2() As Label
            Dim ctrl As New Label()
            lblFileNames2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblFileNames2"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 11px !important; font-style: italic;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Notification option; CheckBox renders both an input and a label, and the CssClass goes
        ''' on a wrapping span.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcheckboxSendSMS() As CheckBox
            Dim ctrl As New CheckBox()
            checkboxSendSMS = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "checkboxSendSMS"
            ctrl.CssClass = "BlueRoundBox"
            ' ChrW(160) is a non-breaking space, so the gap between the box and its text does not
            ' collapse in HTML the way an ordinary leading space would.
            ctrl.Text = ChrW(160) & "Send SMS"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "shape-outside: padding-box;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Companion to checkboxSendSMS with the same styling, rendered in the next span of the
        ''' same row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcheckboxSendMail() As CheckBox
            Dim ctrl As New CheckBox()
            checkboxSendMail = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "checkboxSendMail"
            ctrl.CssClass = "BlueRoundBox"
            ctrl.Text = ChrW(160) & "Send Mail"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "shape-outside: padding-box;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Options of op_Status. The posted value is the one-letter Value, not the Text, so picking
        ''' "Rejected" posts "R"; any code comparing the status must use these letters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As ListItem
            Dim item As New ListItem()
            item.Value = "A"
            item.Text = "Approved"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As New ListItem()
            item.Value = "R"
            item.Text = "Rejected"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As New ListItem()
            item.Value = "Q"
            item.Text = "Ext. Query Asked"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "D"
            item.Text = "Ext. Query Replied"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            item.Value = "W"
            item.Text = "Ext. Query Submitted"
            Return item
        End Function

        ''' <summary>
        ''' Status drop-down; the five options are added in the order they appear in the list, so
        ''' "Approved" is first and is what the browser selects and posts when nothing else is
        ''' marked selected before rendering.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlop_Status() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            op_Status = ctrl
            ctrl.ID = "op_Status"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%")
            ctrl.Name = "D1"
            Dim parser As IParserAccessor = ctrl
            ' AddParsedSubObject on an HtmlSelect takes ListItem objects as options, so each
            ' builder's returned item becomes one option in this order.
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControl__control6())
            Return ctrl
        End Function

        ''' <summary>
        ''' Approval code input; MaxLength on HtmlInputText renders a maxlength attribute, so the
        ''' browser stops typing at 15 characters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtApprovalCode() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtApprovalCode = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtApprovalCode"
            ctrl.MaxLength = 15
            ' The Mandatory class is emitted as-is on the input; nothing here enforces it
            ' server-side.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Approval date input; unlike the code field it has no length limit, only the classes
        ''' Mandatory and txtExDate and autocomplete off.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtAppDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtAppDate = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtAppDate"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory txtExDate")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Options of qryAskTo. The letter "D" also appears in op_Status with a different meaning,
        ''' so each value must be read in the context of the list it came from.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As New ListItem()
            item.Value = "I"
            item.Text = "Insurance"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As New ListItem()
            item.Value = "D"
            item.Text = "Doctor"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As New ListItem()
            item.Value = "N"
            item.Text = "Nurse"
            Return item
        End Function

        ''' <summary>
        ''' Selects who a query is put to; with no option marked, the browser shows and posts "I"
        ''' first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlqryAskTo() As HtmlSelect
            Dim ctrl As New HtmlSelect()
            qryAskTo = ctrl
            ctrl.ID = "qryAskTo"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2")
            ctrl.Name = "D1"
            ' tabindex 1 puts this select first in keyboard tab order on the page.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControl__control7())
            parser.AddParsedSubObject(__BuildControl__control8())
            parser.AddParsedSubObject(__BuildControl__control9())
            Return ctrl
        End Function

        ''' <summary>
        ''' Query text areas and the remarks area share one shape: 50 columns, 3 rows, width 94% and
        ''' a 500-character limit.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_queryasked() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txt_queryasked = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width:94%;")
            ctrl.ID = "txt_queryasked"
            ctrl.Cols = 50
            ctrl.Rows = 3
            ' HtmlTextArea has no MaxLength property, so the limit is set as a raw maxlength
            ' attribute and is applied by the browser.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxt_queryreplied() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txt_queryreplied = ctrl
            ctrl.ID = "txt_queryreplied"
            ctrl.Cols = 50
            ctrl.Rows = 3
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width:94%;")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarks() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtRemarks = ctrl
            ctrl.ID = "txtRemarks"
            ctrl.Cols = 50
            ctrl.Rows = 3
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width:94%;")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
            Return ctrl
        End Function

        ''' <summary>
        ''' Recipient box of the mail panel; the onchange text is emitted verbatim, so a script
        ''' function named validateMultiEmails must exist on the page when the value changes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltoMailId() As TextBox
            Dim ctrl As New TextBox()
            toMailId = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "toMailId"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("value", "")
            ctrl.CssClass = "Mandatory "
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onchange", "validateMultiEmails();")
            ' Renders maxlength="100" for this single-line box.
            ctrl.MaxLength = 100
            ctrl.Rows = 1
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 246px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' CC addresses; like toMailId it calls a page script on change, here validateCC, and is
        ''' capped at 100 characters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlccMailIds() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ccMailIds = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "ccMailIds"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onchange", "validateCC();")
            ctrl.Value = ""
            ctrl.MaxLength = 100
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 246px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Mail subject; marked Mandatory by class only, starting empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlsubMail() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            subMail = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "subMail"
            ctrl.Value = ""
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory ")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 246px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Mail body as a multi-line TextBox, which renders a textarea sized by the inline style.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtBoby() As TextBox
            Dim ctrl As New TextBox()
            txtBoby = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtBoby"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("value", "")
            ctrl.CssClass = "Mandatory "
            ctrl.MaxLength = 2500
            ctrl.TextMode = TextBoxMode.MultiLine
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 246px; height: 118px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Attachment label in the mail panel; it starts with no content, so any attachment name
        ''' shown must be set at runtime.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllabelAttchment() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            labelAttchment = ctrl
            ctrl.ID = "labelAttchment"
            ctrl.Visible = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Mail panel: starts with display:none, so it takes no space until script changes its
        ''' style; its children alternate resource markup slices with the recipient, CC, subject and
        ''' body inputs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivPopUpSlide() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divPopUpSlide = ctrl
            ctrl.ID = "divPopUpSlide"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;  background-color: white;")
            Dim parser As IParserAccessor = ctrl
            ' Resource slices are read as offset and length and are consumed back to back across
            ' the page: 0 plus 308 gives 308, the next offset; 308 plus 273 gives 581; 581 plus
            ' 278 gives 859, where divSmSPop's slice starts. Changing one length without shifting
            ' later offsets would cut markup mid-element.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 308, True))
            parser.AddParsedSubObject(__BuildControltoMailId())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(308, 273, True))
            parser.AddParsedSubObject(__BuildControlccMailIds())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(581, 278, True))
            parser.AddParsedSubObject(__BuildControlsubMail())
            ' Inline literal closes the subject cell and opens the Body row, so txtBoby lands
            ' inside that row's second cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 5%; text-align: center;"">Body" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControltxtBoby())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 5%; text-align: center;"">Attachment" & vbCrLf & "                        </td>" & vbCrLf & "                        <td style=""padding-right: 0px"">" & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControllabelAttchment())
            ' Closes the attachment cell and the table opened by the first resource slice, keeping
            ' the popup's markup balanced.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "        " & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Mobile number for the SMS panel; its onchange calls MatchingNum, which must exist as a
        ''' page script function.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDocMob() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDocMob = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDocMob"
            ctrl.Value = ""
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory ")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onchange", "MatchingNum();")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 246px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' SMS message box, multi-line, sized 246 by 133 pixels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltextMax() As TextBox
            Dim ctrl As New TextBox()
            textMax = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "textMax"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("value", "")
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.MaxLength = 250
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 246px; height: 133px")
            Return ctrl
        End Function

        ''' <summary>
        ''' Remarks line in the SMS panel, single-line and capped at 100 characters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarksData() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtRemarksData = ctrl
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtRemarksData"
            ctrl.Value = ""
            ctrl.MaxLength = 100
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 246px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' SMS panel, hidden with display:none like the mail panel; its resource slice runs from
        ''' 859 for 317, ending at 1176, the first offset used inside the UpdatePanel template.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSmSPop() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divSmSPop = ctrl
            ctrl.ID = "divSmSPop"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;   cursor: pointer; background-color:white; ")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(859, 317, True))
            parser.AddParsedSubObject(__BuildControltxtDocMob())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 5%; text-align: center;"">Message" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControltextMax())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td style=""width: 5%; text-align: center;"">Remarks" & vbCrLf & "                        </td>" & vbCrLf & "                        <td style=""padding-right: 0px"">" & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControltxtRemarksData())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "           " & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Details container holding only whitespace; anything displayed here is set at runtime.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivDetails() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divDetails = ctrl
            ctrl.ID = "divDetails"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "padding:0px; ")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' This and every control built for the UpdatePanel template set TemplateControl to the
        ''' page, so URL resolution and resource lookups for them use this page even though they are
        ''' created when the template is instantiated.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnremoveButn() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnremoveButn = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnremoveButn"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Anchor that does nothing on its own href and posts back on click with "_a_claim" as the
        ''' event target; because it sits inside the UpdatePanel, the ScriptManager turns this into
        ''' an async partial postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl_a_claim() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            _a_claim = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "_a_claim"
            ctrl.HRef = "javascript:void(0);"
            ' The target string must match the control's UniqueID; the form and UpdatePanel add no
            ' naming prefix, so the plain ID works, but moving the anchor into a naming container
            ' would break the match.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "__doPostBack('_a_claim', '');")
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern as _a_claim with target "_a_file".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl_a_file() As HtmlAnchor
            Dim ctrl As New HtmlAnchor()
            _a_file = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "_a_file"
            ctrl.HRef = "javascript:void(0);"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("onclick", "__doPostBack('_a_file', '');")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden input inside the panel; like the other hidden fields it is posted back on both
        ''' full and partial postbacks, which makes it a carrier for values set by client script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedDate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidSelectedDate = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSelectedDate"
            Return ctrl
        End Function

        ''' <summary>
        ''' Starts each render with the value "ReqDis"; unless script changes it, that is the value
        ''' posted back.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtChangeEvent() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            txtChangeEvent = ctrl
            ctrl.TemplateControl = Me
            ctrl.Name = "txtChangeEvent"
            ctrl.ID = "txtChangeEvent"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Value = "ReqDis"
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button inside the bottom tool bar of the UpdatePanel, so clicking it sends a
        ''' partial postback that does not include files from the upload pickers outside the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As New Button()
            btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("name", "SaveButton")
            ' AccessKey renders accesskey="S", giving the Alt+S shortcut named in the button text.
            ctrl.AccessKey = "S"
            ctrl.CssClass = "NewButton"
            ctrl.ID = "btSave"
            ctrl.Text = "Save[Alt+S]"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "  height: 30px; width: 100px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' This and the remaining hidden-field builders down to hidtxtBoby are identical apart from
        ''' their IDs: a hidden input with no initial value, owned by the page and placed inside the
        ''' UpdatePanel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPreReqStatus() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnPreReqStatus = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPreReqStatus"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDoCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDoCode = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDoCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPtNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnPtNo = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPtNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIPNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnIPNo = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnIPNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTbSlNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTbSlNo = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTbSlNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPath() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnPath = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPath"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnpatyp() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnpatyp = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnpatyp"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnSlno = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden holder tied to the query attachment, next to hdnClaimFile and the two upload
        ''' flags; all four start empty on first render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnQueryAttachFile() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnQueryAttachFile = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnQueryAttachFile"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnClaimFile() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnClaimFile = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnClaimFile"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCheckFileUploaded1() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCheckFileUploaded1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnCheckFileUploaded1"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCheckFileUploaded2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCheckFileUploaded2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnCheckFileUploaded2"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidFolderName() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidFolderName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hidFolderName"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidphyslno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidphyslno = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hidphyslno"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblClaim() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            lblClaim = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblClaim"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblFile() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            lblFile = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "lblFile"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnFIleTypes() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnFIleTypes = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnFIleTypes"
            Return ctrl
        End Function

        ''' <summary>
        ''' The hid-prefixed fields that follow share the names of the SMS and mail panel inputs,
        ''' each with an empty starting value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidtxtDocMob() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidtxtDocMob = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtxtDocMob"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidtextMax() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidtextMax = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtextMax"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidtxtRemarks() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidtxtRemarks = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtxtRemarks"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidtoMailId() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidtoMailId = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtoMailId"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidccMailIds() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidccMailIds = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidccMailIds"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidsubMail() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidsubMail = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidsubMail"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidtxtBoby() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidtxtBoby = ctrl
            ctrl.TemplateControl = Me
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtxtBoby"
            Return ctrl
        End Function

        ''' <summary>
        ''' Template body of UpdatePanel1, run when the panel instantiates its content rather than
        ''' while the form is built; it adds the hidden fields, the two postback anchors and the
        ''' save bar, in rendering order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Continues the resource chain: 1176 plus 256 gives 1432, plus 554 gives 1986, plus
            ' 434 gives 2420, plus 332 gives 2752, the offset where the form's own first slice
            ' begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1176, 256, True))
            parser.AddParsedSubObject(__BuildControlhdnremoveButn())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1432, 554, True))
            parser.AddParsedSubObject(__BuildControl_a_claim())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControl_a_file())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1986, 434, True))
            parser.AddParsedSubObject(__BuildControlhidSelectedDate())
            ' Fixed bar pinned to the bottom of the window; the literal opens the div that the
            ' save button and later markup sit in.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       <div class=""ToolDiv"" style=""position: fixed;background-color:#f1f1f1; bottom: -4px; left: 0px; width: 100%;" & vbCrLf & "                    padding: 10px;text-align:right"">" & vbCrLf & vbCrLf & vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControltxtChangeEvent())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlbtSave())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2420, 332, True))
            parser.AddParsedSubObject(__BuildControlhdnPreReqStatus())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlhdnDoCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlhdnPtNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlhdnIPNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
            parser.AddParsedSubObject(__BuildControlhdnTbSlNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlhdnPath())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            parser.AddParsedSubObject(__BuildControlhdnpatyp())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlhdnSlno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     "))
            parser.AddParsedSubObject(__BuildControlhdnQueryAttachFile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlhdnClaimFile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            parser.AddParsedSubObject(__BuildControlhdnCheckFileUploaded1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlhdnCheckFileUploaded2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            parser.AddParsedSubObject(__BuildControlhidFolderName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControlhidphyslno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControllblClaim())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(__BuildControllblFile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlhdnFIleTypes())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                       "))
            parser.AddParsedSubObject(__BuildControlhidtxtDocMob())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
            parser.AddParsedSubObject(__BuildControlhidtextMax())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
            parser.AddParsedSubObject(__BuildControlhidtxtRemarks())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                     "))
            parser.AddParsedSubObject(__BuildControlhidtoMailId())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
            parser.AddParsedSubObject(__BuildControlhidccMailIds())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
            parser.AddParsedSubObject(__BuildControlhidsubMail())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            parser.AddParsedSubObject(__BuildControlhidtxtBoby())
            ' Final whitespace of the template; the panel's child list ends here.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                    " & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' UpdatePanel wrapping the template above; it is the last child added to the form, so its
        ''' content renders after all visible inputs and panels.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UpdatePanel1 = ctrl
            ' The template is stored, not run: BuildTemplateMethod points at
            ' __BuildControl__control10, which executes when the panel creates its content during
            ' initialization.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the single server form and every visible input in document order; the order of
        ''' AddParsedSubObject calls is the order of rendered HTML, so moving a call moves that
        ''' control relative to the table markup around it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDischargeRequest() As HtmlForm
            Dim ctrl As New HtmlForm()
            DischargeRequest = ctrl
            ctrl.ID = "DischargeRequest"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' ScriptManager is the first real child, ahead of the UpdatePanel that depends on it.
            parser.AddParsedSubObject(__BuildControlScriptManager1())
            ' Form markup slices chain on from the template: 2752 plus 745 gives 3497, used after
            ' the surgery label.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2752, 745, True))
            parser.AddParsedSubObject(__BuildControldivLbl_pId())
            ' Inline literal closes the patient ID cell and opens the Patient Name cell, so
            ' divLbl_PatientName renders inside it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "       <td style=""width:10%;"">" & vbCrLf & "                 Patient Name" & vbCrLf & "       </td>" & vbCrLf & "                                <td style=""width:22%;"">" & vbCrLf & "                                        "))
            parser.AddParsedSubObject(__BuildControldivLbl_PatientName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "       <td style=""width:10%;"">" & vbCrLf & "                    Surgery name" & vbCrLf & "       </td>" & vbCrLf & "                                <td style=""width:22%;"">" & vbCrLf & "                                      "))
            parser.AddParsedSubObject(__BuildControldivLbl_Surgery())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3497, 260, True))
            parser.AddParsedSubObject(__BuildControldivLbl_Doctor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "       <td style=""width:10%;"">      Nursing Station</td>" & vbCrLf & "                                <td style=""width:22%;"">    "))
            parser.AddParsedSubObject(__BuildControldivLbl_NS())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "       <td style=""width:10%;"">    Surgery Date</td>" & vbCrLf & "                                <td style=""width:22%;"">     "))
            parser.AddParsedSubObject(__BuildControldivLbl_SurgDate())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "       " & vbCrLf & "</tr>  " & vbCrLf & "                         <tr>" & vbCrLf & "       <td style=""width:12%;"">       IP No</td>" & vbCrLf & "                                <td style=""width:22%;"">  "))
            parser.AddParsedSubObject(__BuildControldivLbl_IPNo())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "       <td style=""width:10%;"">      Booked Date</td>" & vbCrLf & "                                <td style=""width:22%;"">   "))
            parser.AddParsedSubObject(__BuildControldivLbl_BookDate())
            ' Offset 3757 is 3497 plus 260; this slice of 924 ends at 4681, where the slice before
            ' the check boxes starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3757, 924, True))
            parser.AddParsedSubObject(__BuildControlclaim_fileupload())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlbtn_claimfile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 " & vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlImgClaim())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  " & vbCrLf & "         <br />  "))
            parser.AddParsedSubObject(__BuildControllbltypeNames())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                                </td>" & vbCrLf & "       <td style=""width:10%;"">      File Upload</td>" & vbCrLf & "                                <td style=""width:22%;"">" & vbCrLf & "                                     "))
            parser.AddParsedSubObject(__BuildControltxt_fileupload())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(__BuildControlbtn_upload())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  " & vbCrLf & "                       "))
            parser.AddParsedSubObject(__BuildControlImageFile())
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                   <br />   "))
            parser.AddParsedSubObject(__BuildControllblFileNames2())
            ' 4681 plus 280 gives 4961, the start of the slice that leads into the status
            ' drop-down.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4681, 280, True))
            parser.AddParsedSubObject(__BuildControlcheckboxSendSMS())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & "                                         <span class="" "" style=""border-radius: 10px 10px 10px 10px !important;"">" & vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControlcheckboxSendMail())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4961, 294, True))
            parser.AddParsedSubObject(__BuildControlop_Status())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "       <td style=""width:10%;"">     Approved Code</td>" & vbCrLf & "                                <td style=""width:22%;"">     "))
            parser.AddParsedSubObject(__BuildControltxtApprovalCode())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "       <td style=""width:10%;"">   Approval Date</td>" & vbCrLf & "                                <td style=""width:22%;""> "))
            parser.AddParsedSubObject(__BuildControltxtAppDate())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "       " & vbCrLf & "</tr>                " & vbCrLf & "                         <tr>" & vbCrLf & "                               <td style=""width:12%;"">   Query Ask To</td>" & vbCrLf & "                                <td style=""width:22%;"">   "))
            parser.AddParsedSubObject(__BuildControlqryAskTo())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                               <td style=""width:10%;"">     Query Ask</td>" & vbCrLf & "                                <td style=""width:22%;""> " & vbCrLf & "                "))
            parser.AddParsedSubObject(__BuildControltxt_queryasked())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                               <td style=""width:10%;"">   Query Replied</td>" & vbCrLf & "                                <td style=""width:22%;"">  "))
            parser.AddParsedSubObject(__BuildControltxt_queryreplied())
            ' 4961 plus 294 gives 5255, and 5255 plus 313 gives 5568, where the slice after
            ' txtRemarks starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5255, 313, True))
            parser.AddParsedSubObject(__BuildControltxtRemarks())
            ' 5568 plus 776 gives 6344, the first offset written by the render method.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5568, 776, True))
            parser.AddParsedSubObject(__BuildControldivPopUpSlide())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            parser.AddParsedSubObject(__BuildControldivSmSPop())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         " & vbCrLf & "               "))
            parser.AddParsedSubObject(__BuildControldivDetails())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            ' Panel goes in last, after divDetails, so its hidden fields and save bar follow the
            ' rest of the form.
            parser.AddParsedSubObject(__BuildControlUpdatePanel1())
            ' Closing literal ends with a closing div and an HTML comment; its opening tag comes
            ' from one of the earlier markup slices.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        </div>" & vbCrLf & "        <!--SummaryDiv""-->" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates the whole tree for the page: turns off event validation, applies culture, builds
        ''' the form, adds it as the page's only parsed child and installs the custom render method.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As insurance_surgerydetailsviewtoapprove_aspx)
            ' With event validation off, postback targets and posted select values are not checked
            ' against what the server rendered, so hand-written __doPostBack calls and
            ' script-altered option lists do not raise a validation exception.
            __ctrl.EnableEventValidation = False
            ' Culture is set before any control exists, so any culture-dependent formatting during
            ' building uses it.
            InitializeCulture()
            Dim form As HtmlForm = __BuildControlDischargeRequest()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            ' Replaces the page's default child rendering; __Render__control1 decides where the
            ' form appears among the outer markup.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the outer document: a resource slice, then request values embedded in script,
        ''' then the rest of the head and body start, then the form, then the closing tags.
        ''' </summary>
        Private Sub __Render__control1(__w As HtmlTextWriter, parameterContainer As Control)
            ' 6344 plus 3570 gives 9914, the offset of the next slice, so the two writes cover one
            ' continuous span of the resource with the SlNo value between them.
            Me.WriteUTF8ResourceString(__w, 6344, 3570, True)
            ' Request("SlNo") checks query string, form, cookies and server variables in that
            ' order; JavaScriptStringEncode returns an empty string for a missing value and
            ' escapes quotes, so SlNo=12'3 is written as 12\'3 and stays inside the script string.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("SlNo")))
            Me.WriteUTF8ResourceString(__w, 9914, 4692, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
            ' These literals splice values into a script string concatenation; with Pt_No=12 and
            ' IpNo=45 the output reads 12' + '&IpNo=' + '45, building a query string in the
            ' browser.
            __w.Write("' + '&IpNo=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            __w.Write("' + '&DoCode=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("' + '&AdmitDate=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
            ' 9914 plus 4692 gives 14606, the start of the last and largest slice, 37004 long,
            ' which runs up to the form.
            Me.WriteUTF8ResourceString(__w, 14606, 37004, True)
            ' Index 0 is the form, because __BuildControlTree adds it as the page's only parsed
            ' child; adding another child first would change what renders here.
            parameterContainer.Controls(0).RenderControl(__w)
            ' Closes body and html after the form; the opening tags come from the resource slices
            ' above.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Order matters: the base initializes first, the string resource pointer must be set
        ''' before __BuildControlTree reads slices from it, and the tree must exist before the
        ''' dependencies and request checks run.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Attaches the two page files as response file dependencies, so output cached for this
            ' page is tied to them.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation lazily: the first read of Form, QueryString or Cookies,
            ' including the Request(...) lookups during rendering, inspects the values and throws
            ' if markup-like input is found.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Fixed identifier for this page type, used by ASP.NET when hashing view state so state
        ''' posted from a different page type is not accepted.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1703447661
        End Function

        ''' <summary>
        ''' Hands the request to the base page, which runs the full lifecycle, including
        ''' FrameworkInitialize and the render method above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
