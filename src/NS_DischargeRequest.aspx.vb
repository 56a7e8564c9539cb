Imports System.Net
Imports System.IO
Imports System.Security.Principal
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Data
Imports System.Net.Mail
Imports System.Text
Imports System.Web
Imports System.Configuration
Imports System.Web.Services

Public Class NS_DischargeRequest
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Receives the INS_STATUS column of the loaded request in LoadPageContent. As an ordinary page
    ''' field it lives only for the current request and is not carried across postbacks.
    ''' </summary>
    Dim insstatus As String

    ''' <summary>
    ''' Runs on every request, first load and postback alike. On the first load the order matters.
    ''' LoadPatFiles, LoadPageContent and QueryLog each write hidFolderName, and QueryLog's
    ''' "SurgeryRequest" is the value that stays. QueryLog also reads op_Status.Value, so it has to
    ''' run after LoadPageContent has set that field. On postbacks none of these loaders run, and
    ''' the form keeps its values through view state and the hidden fields.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An empty message registers a script that clears and hides #divMessage, so a message from
        ' an earlier postback does not stay on screen.
        Call ShowMessage("")
        Dim GF As New GenFunction
        GF.CheckSession()
        If Not IsPostBack Then
            LoadPatFiles()
            LoadPageContent()
            LoadDefaultValues()
            QueryLog()
            ' The DocumentFileTypes setting must be present, because ToString on a missing value
            ' throws and Page_Load has no handler. The comma list is re-joined with ", " for
            ' display; for example "pdf,jpg" becomes "pdf, jpg", and hdnFIleTypes then reads
            ' "Upload pdf, jpg Files".
            Me.ViewState("sFileTypes") = ConfigurationManager.AppSettings("DocumentFileTypes")
            Dim sFt As String = Me.ViewState("sFileTypes").ToString()
            Dim extt() As String = sFt.Split(New Char() {","c})
            Dim typeNames As String = String.Join(", ", extt)
            lbltypeNames.Text = typeNames
            lblFileNames2.Text = typeNames
            hdnFIleTypes.Value = "Upload " & lbltypeNames.Text & " Files"

        End If

    End Sub

    ''' <summary>
    ''' Branches on the status chosen in op_Status. "A" approves and "R" rejects, both through
    ''' UpdateSurgeryRequestTable with optional SMS and mail details. "I", "E", "Q", "D" and "W"
    ''' write one query-log entry through SaveQueryLog. Each validation failure shows a warning and
    ''' exits early. Only when the whole branch completes does the code reach the success scripts
    ''' that close the parent dialog.
    ''' </summary>
    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles btSave.Click

        Try
            Dim App As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL()
            Dim preReqAppDto As New InsurancePreRequestMasterDto
            Dim Gf As New GenFunction
            Dim SendMailsSmsDetails As New Cylaza.Sysatro.CAS.Core.SendMailsSmsDetails

            ' The approval date is parsed strictly as dd/MM/yyyy. A blank or unparsable entry
            ' falls back to today, so formatted always holds a real date before it is compared or
            ' saved.
            Dim formatted As New DateTime
            If txtAppDate.Value = "" Then
                formatted = DateTime.Today
            Else
                If Not Gf.ConvertToDate(txtAppDate.Value, formatted, "dd/MM/yyyy") Then
                    formatted = DateTime.Today
                End If
            End If
            ' An empty hidden file-name field clears the file name kept in view state. This stops
            ' a name from an earlier upload being passed to the save below.
            If lblClaim.Value = "" Then
                Me.ViewState("ClaimWeburl") = ""
            End If
            If lblFile.Value = "" Then
                Me.ViewState("Weburl") = ""
            End If
            If op_Status.Value = "A" Then

                ' While an external query is outstanding (stored status "Q"), approval is refused
                ' and the remarks box is cleared. The user first has to record the query reply.
                If hdnPreReqStatus.Value = "Q" AndAlso Not op_Status.Value = "D" Then
                    RunScript("ShowError('Warning','Please enter external query reply for corresponding external query ask');LoadQuery();", False)
                    txtRemarks.Value = ""

                    op_Status.Focus()
                    Exit Sub

                Else
                    If txtAppDate.Value = "" Then
                        RunScript("ShowError('Warning','Please enter approval date.');LoadQuery();", False)
                        txtAppDate.Focus()
                        Exit Sub
                    End If

                    ' formatted has no time part and is compared with today at midnight, so
                    ' today's date passes and only earlier dates are rejected.
                    If formatted < DateTime.Today Then
                        RunScript("ShowError('Warning','Approval date cannot be less than current date.');LoadQuery();", False)
                        txtAppDate.Focus()
                        Exit Sub
                    End If
                    ' Approval needs both an approval code and a date. The ElseIf further down is
                    ' reached only when the code is empty.
                    If txtApprovalCode.Value <> "" And txtAppDate.Value <> "" Then
                        Dim btnSAve = New StringBuilder
                        Dim mailcontent = New StringBuilder
                        mailcontent.AppendLine("The Following ")
                        mailcontent.AppendLine(divLbl_Surgery.InnerText)
                        mailcontent.AppendLine(" are Approved against the patient No: ")
                        mailcontent.AppendLine(divLbl_pId.InnerText)
                        mailcontent.AppendLine(" dated on ")
                        mailcontent.AppendLine(DateTime.Today)
                        ' This default text fills the SMS message or the mail body below whenever
                        ' the user left that field blank.
                        Me.ViewState("msgContentSur") = "Your insurance approval request has been approved"

                        Dim dtSMS = New DataTable
                        ' usCode records which notifications go with the save. It starts as "N",
                        ' becomes "S" when SMS is ticked, and gets "/M" appended when mail is
                        ' ticked. The four results are "N", "S", "N/M" and "S/M".
                        Dim usCode As String = "N"
                        Dim IM As String
                        Dim patId As String
                        ' The SMS popup values are read from the hidden fields, not the visible
                        ' inputs. The client script is expected to copy the popup entries into
                        ' them before posting.
                        If Me.checkboxSendSMS.Checked = True Then
                            Dim dtDato = New DataTable
                            If hidtxtDocMob.Value = "" Or hidtxtDocMob.Value = Nothing Then
                                RunScript("ShowError('Warning','Please provide to mobile number');")
                                Me.txtDocMob.Focus()
                                Exit Sub
                            End If
                            If hidtextMax.Value = "" Or hidtextMax.Value = Nothing Then
                                Me.textMax.Text = Me.ViewState("msgContentSur")
                                hidtextMax.Value = Me.ViewState("msgContentSur")
                            End If
                            IM = "SurgeryRequest"
                            dtDato = App.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)
                            ' patId is assigned only inside the SMS and mail branches. If neither
                            ' box is ticked, it is still Nothing when passed to
                            ' UpdateSurgeryRequestTable.
                            patId = divLbl_pId.InnerText
                            SendMailsSmsDetails.MobileNo = hidtxtDocMob.Value
                            SendMailsSmsDetails.Message = hidtextMax.Value
                            SendMailsSmsDetails.Remarks = hidtxtRemarks.Value
                            SendMailsSmsDetails.SendDate = DateTime.Now
                            SendMailsSmsDetails.SmsFlag = "N"
                            SendMailsSmsDetails.CreatedDate = DateTime.Now
                            usCode = "S"
                        End If
                        ' The shared-path lookup runs only for mail. When it returns a SHAREDPATH
                        ' and a file is posted in the approval upload control, the file is copied
                        ' there under the name kept in ViewState("Weburl").
                        If Me.checkboxSendMail.Checked = True Then
                            Dim dtDato = New DataTable
                            dtSMS = App.BulkSms()
                            If hidtoMailId.Value = "" Or hidtoMailId.Value = Nothing Then
                                RunScript("ShowError('Warning','Please provide to mail address');")
                                Me.toMailId.Focus()
                                Exit Sub
                            End If
                            ' A blank subject defaults to "Approval Status". The visible field is
                            ' set as well, so the popup shows the value that will be sent.
                            If hidsubMail.Value = "" Or hidsubMail.Value = Nothing Then
                                Me.subMail.Value = "Approval Status"
                                hidsubMail.Value = "Approval Status"

                            End If
                            If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                                Me.txtBoby.Text = Me.ViewState("msgContentSur")
                                hidtxtBoby.Value = Me.ViewState("msgContentSur")
                            End If

                            dtDato = App.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)

                            If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                                Me.txtBoby.Text = Me.ViewState("msgContentSur")
                                hidtxtBoby.Value = Me.ViewState("msgContentSur")
                            End If
                            If dtSMS.Rows.Count > 0 Then
                                If Not IsDBNull(dtSMS.Rows(0)("SHAREDPATH")) AndAlso txt_fileupload.HasFile Then
                                    txt_fileupload.SaveAs(dtSMS.Rows(0)("SHAREDPATH").ToString() & "/" & Me.ViewState("Weburl"))
                                End If
                            End If
                            patId = divLbl_pId.InnerText


                            SendMailsSmsDetails.EmailTo = hidtoMailId.Value
                            SendMailsSmsDetails.EmailCc = hidccMailIds.Value
                            SendMailsSmsDetails.EmailBcc = ""
                            SendMailsSmsDetails.EmailFrom = ""

                            SendMailsSmsDetails.EmailSubject = hidsubMail.Value
                            SendMailsSmsDetails.EmailBody = hidtxtBoby.Value
                            SendMailsSmsDetails.EmailSend = "N"
                            ' The attachment is the approval file name from the last upload, or
                            ' the stored name. It is empty when the hidden field was blank, as
                            ' cleared above.
                            SendMailsSmsDetails.Attachement = Me.ViewState("Weburl")
                            usCode += "/" & "M"
                        End If

                        ' The arguments are: the action, the request number from the query string,
                        ' the approval date, the code, the remarks, and the session user code.
                        ' Next come the claim and approval file names, the fixed "IP", and the
                        ' request type, where SurReqType "R" maps to "T" and every other value
                        ' maps to "S". Last are patId, the notification details and usCode. A
                        ' False result keeps the dialog open with an error.
                        Dim result As Boolean = App.UpdateSurgeryRequestTable("Approve", Request.QueryString("SlNo"), formatted, txtApprovalCode.Value, txtRemarks.Value, Session("UsCode"), Me.ViewState("ClaimWeburl"), Me.ViewState("Weburl"), "IP", IIf(Request("SurReqType") = "R", "T", "S"), patId, SendMailsSmsDetails, usCode)
                        If Not result Then
                            RunScript("ShowError('Error','Failed to save.');LoadQuery();", False)
                            Exit Sub
                        End If
                    ElseIf txtApprovalCode.Value = "" Then
                        RunScript("ShowError('Warning','Please enter approval code.');LoadQuery();", False)
                        txtApprovalCode.Focus()
                        Exit Sub
                    End If
                End If
            ElseIf op_Status.Value = "R" Then
                ' op_Status is always "R" inside this branch, so the inner tests are always true.
                ' A request whose stored status is "Q" or "I" cannot be rejected from this form.
                If hdnPreReqStatus.Value = "Q" Then
                    If Not op_Status.Value = "D" Then
                        RunScript("ShowError('Warning','Please enter external query reply for corresponding external query ask');LoadQuery();", False)
                        op_Status.Focus()
                        Exit Sub
                    End If
                ElseIf hdnPreReqStatus.Value = "I" Then
                    If Not op_Status.Value = "E" Then
                        RunScript("ShowError('Warning','Please enter internal query reply for corresponding internal query ask ');LoadQuery();", False)
                        op_Status.Focus()
                        Exit Sub
                    End If
                End If
                Dim rejectbtn = New StringBuilder
                Dim rejmailcontent = New StringBuilder
                rejmailcontent.AppendLine("The Following ")
                rejmailcontent.AppendLine(divLbl_Surgery.InnerText)
                rejmailcontent.AppendLine(" are rejected against the patient No: ")
                rejmailcontent.AppendLine(divLbl_pId.InnerText)
                rejmailcontent.AppendLine(" dated on ")
                rejmailcontent.AppendLine(DateTime.Today)
                ' The default rejection text is used when the SMS message or mail body is left
                ' blank.
                Me.ViewState("msgContentSur") = "Your insurance approval request has been Rejected"

                Dim dtSMS = New DataTable
                Dim usCode As String = "N"
                Dim patId As String
                If Me.checkboxSendSMS.Checked = True Then
                    Dim dtDato = New DataTable
                    If hidtxtDocMob.Value = "" Or hidtxtDocMob.Value = Nothing Then
                        RunScript("ShowError('Warning','Please provide to mobile number');")
                        Me.txtDocMob.Focus()
                        Exit Sub
                    End If
                    If hidtextMax.Value = "" Or hidtextMax.Value = Nothing Then
                        Me.textMax.Text = Me.ViewState("msgContentSur")
                        hidtextMax.Value = Me.ViewState("msgContentSur")
                    End If
                    Dim IM = "SurgeryRequest"
                    dtDato = App.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)
                    patId = divLbl_pId.InnerText
                    SendMailsSmsDetails.MobileNo = hidtxtDocMob.Value
                    SendMailsSmsDetails.Message = hidtextMax.Value
                    SendMailsSmsDetails.Remarks = hidtxtRemarks.Value
                    SendMailsSmsDetails.SendDate = DateTime.Now
                    SendMailsSmsDetails.SmsFlag = "N"
                    SendMailsSmsDetails.CreatedDate = DateTime.Now
                    usCode = "S"
                End If
                If Me.checkboxSendMail.Checked = True Then
                    Dim dtDato = New DataTable
                    dtSMS = App.BulkSms()
                    If hidtoMailId.Value = "" Or hidtoMailId.Value = Nothing Then
                        RunScript("ShowError('Warning','Please provide to mail address');")
                        Me.toMailId.Focus()
                        Exit Sub
                    End If
                    If hidsubMail.Value = "" Or hidsubMail.Value = Nothing Then
                        Me.subMail.Value = "Approval Status"
                        hidsubMail.Value = "Approval Status"

                    End If
                    If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                        Me.txtBoby.Text = Me.ViewState("msgContentSur")
                        hidtxtBoby.Value = Me.ViewState("msgContentSur")
                    End If

                    Dim IM = "SurgeryRequest"
                    dtDato = App.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)


                    If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                        Me.txtBoby.Text = Me.ViewState("msgContentSur")
                        hidtxtBoby.Value = Me.ViewState("msgContentSur")
                    End If
                    If dtSMS.Rows.Count > 0 Then
                        If Not IsDBNull(dtSMS.Rows(0)("SHAREDPATH")) AndAlso txt_fileupload.HasFile Then
                            txt_fileupload.SaveAs(dtSMS.Rows(0)("SHAREDPATH").ToString() & "/" & Me.ViewState("Weburl"))
                        End If
                    End If
                    patId = divLbl_pId.InnerText


                    SendMailsSmsDetails.EmailTo = hidtoMailId.Value
                    SendMailsSmsDetails.EmailCc = hidccMailIds.Value
                    SendMailsSmsDetails.EmailBcc = ""
                    SendMailsSmsDetails.EmailFrom = ""

                    SendMailsSmsDetails.EmailSubject = hidsubMail.Value
                    SendMailsSmsDetails.EmailBody = hidtxtBoby.Value
                    SendMailsSmsDetails.EmailSend = "N"
                    SendMailsSmsDetails.Attachement = Me.ViewState("Weburl")
                    usCode += "/" & "M"
                End If
                ' The rejection timestamp is DateTime.Now, not the date typed into txtAppDate, so
                ' that field has no effect on a rejection.
                Dim result As Boolean = App.UpdateSurgeryRequestTable("Reject", Request.QueryString("SlNo"), DateTime.Now, "", txtRemarks.Value, Session("UsCode"), "", "", "IP", IIf(Request("SurReqType") = "R", "T", "S"), patId, SendMailsSmsDetails, usCode)
                If Not result Then
                    RunScript("ShowError('Error','Failed to save.');LoadQuery();", False)
                    Exit Sub
                End If
            ElseIf op_Status.Value = "I" Or op_Status.Value = "E" Or op_Status.Value = "Q" Or op_Status.Value = "D" Or op_Status.Value = "W" Then
                ' Saving the status that is already stored is refused, so each saved log entry
                ' marks a change of status.
                If hdnPreReqStatus.Value <> op_Status.Value Then
                    If op_Status.Value = "Q" Or op_Status.Value = "I" Then
                        If txt_queryasked.Value = "" Then
                            RunScript("ShowError('Warning','Please enter external query to ask');LoadQuery();", False)
                            txt_queryasked.Focus()
                            Exit Sub

                        Else
                            ' Two request-type mappings are used here and they test different
                            ' values. SurReqType "R" gives "T" and "SurgeryReq". "S" gives "S" and
                            ' "Surgery". Any other value gives "S" and "SurgeryReq".
                            Dim result As Boolean = App.SaveQueryLog(Request.QueryString("SlNo"), IIf(Request("SurReqType") = "R", "T", "S"), op_Status.Value, txt_queryasked.Value, hdnDoCode.Value, hdnPtNo.Value, qryAskTo.Value, Me.ViewState("ClaimWeburl"), "IP", hdnIPNo.Value, IIf(Request("SurReqType") = "S", "Surgery", "SurgeryReq"), Me.ViewState("Weburl"))
                            If Not result Then
                                RunScript("ShowError('Error','Failed to save query log.');LoadQuery();", False)
                                Exit Sub
                            End If

                        End If
                    ElseIf op_Status.Value = "D" Or op_Status.Value = "E" Then
                        If txt_queryreplied.Value = "" Then
                            RunScript("ShowError('Warning','Please enter external query to reply');LoadQuery();", False)
                            txt_queryreplied.Focus()
                            Exit Sub

                        Else
                            ' Both replies and asks come from the hidden fields hdnDoCode, hdnPtNo
                            ' and hdnIPNo, which LoadPageContent filled on the first load.
                            Dim result As Boolean = App.SaveQueryLog(Request.QueryString("SlNo"), IIf(Request("SurReqType") = "R", "T", "S"), op_Status.Value, txt_queryreplied.Value, hdnDoCode.Value, hdnPtNo.Value, qryAskTo.Value, Me.ViewState("ClaimWeburl"), "IP", hdnIPNo.Value, IIf(Request("SurReqType") = "S", "Surgery", "SurgeryReq"), Me.ViewState("Weburl"))
                            If Not result Then
                                RunScript("ShowError('Error','Failed to save query log.');LoadQuery();", False)
                                Exit Sub
                            End If

                        End If
                    ElseIf op_Status.Value = "W" Then
                        If txtRemarks.Value = "" Then
                            RunScript("ShowError('Warning','Please enter remarks.');LoadQuery();", False)
                            txtRemarks.Focus()
                            Exit Sub

                        Else
                            ' Remarks go into the same query-log column as query text, and the
                            ' status code tells them apart.
                            Dim result As Boolean = App.SaveQueryLog(Request.QueryString("SlNo"), IIf(Request("SurReqType") = "R", "T", "S"), op_Status.Value, txtRemarks.Value, hdnDoCode.Value, hdnPtNo.Value, qryAskTo.Value, Me.ViewState("ClaimWeburl"), "IP", hdnIPNo.Value, IIf(Request("SurReqType") = "S", "Surgery", "SurgeryReq"), Me.ViewState("Weburl"))
                            If Not result Then
                                RunScript("ShowError('Error','Failed to save query log.');LoadQuery();", False)
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    RunScript("ShowError('Warning','Please change the status ');LoadQuery();", False)

                    op_Status.Focus()
                    Exit Sub
                End If

            End If
            ' The scripts register in this order. The success message shows first, then the parent
            ' window's dialog closes, and finally the parent's #btnShow is clicked.
            RunScript("ShowSuccess();", False)
            RunScript("window.parent.$('#CallingPageDiv').dialog('close');", False)
            RunScript(" window.parent.$('#btnShow').click();", False)
        Catch ex As Exception
            Dim GF As New GenFunction
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to save.');LoadQuery();", False)
        End Try
    End Sub
    ''' <summary>
    ''' uploadfile's result is not checked. The change trigger on #op_status, wrapped in
    ''' document.ready, is registered whether or not the upload succeeded.
    ''' </summary>
    Protected Sub btn_upload_Click(sender As Object, e As System.EventArgs) Handles btn_upload.Click
        If txt_fileupload.HasFile Then
            uploadfile("A")
        Else
            RunScript("ShowError('Warning','Choose an approval file to upload');", False)
            Exit Sub
        End If

        RunScript("$('#op_status').trigger('change');", True)
    End Sub

    ''' <summary>
    ''' Reads the single request row returned for mode "Uniq" and this SlNo, then fills the labels,
    ''' hidden fields and file links. Every step assumes row 0 exists. With no row, or with a
    ''' missing web base path, the exception is logged and the rest of the page stays unfilled.
    ''' </summary>
    Private Sub LoadPageContent()
        Try

            Dim App As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL()
            Dim dt As New DataTable
            Dim Gf As New GenFunction
            dt = App.GetSurgeryRequests("Uniq", Request.QueryString("SlNo").ToString(), "", "", "", Nothing, Nothing, Request("SurReqType"), "")


            hdnSlno.Value = Request.QueryString("SlNo").ToString()
            hdnTbSlNo.Value = Request("SurReqType").ToString()
            ' "Q" is only a starting value. Further down it is replaced by the Status query value
            ' unless that value is "N". A missing Status therefore leaves op_Status empty.
            op_Status.Value = "Q"

            divLbl_pId.InnerText = Request.QueryString("Pt_No").ToString()
            ' The title prefix has its dots removed and one dot appended, followed by the
            ' upper-cased name. For example, "Mr." with "abc" gives "Mr.ABC". A null title gives
            ' just the name.
            divLbl_PatientName.InnerText = If(IsDBNull(dt.Rows(0)("SALDESC")), "", Replace(CStr(dt.Rows(0)("SALDESC")), ".", "") & ".") & dt.Rows(0)("PATIENTNAME").ToString().ToUpper()
            divLbl_Surgery.InnerText = dt.Rows(0)("SRC_DESC")
            divLbl_Doctor.InnerText = dt.Rows(0)("DOC_NAME")
            divLbl_NS.InnerText = dt.Rows(0)("NSC_DESC")
            divLbl_SurgDate.InnerText = dt.Rows(0)("TBD_DATE")
            divLbl_IPNo.InnerText = dt.Rows(0)("ip_no")
            divLbl_BookDate.InnerText = dt.Rows(0)("BKD_DATE")
            If Not IsDBNull(dt.Rows(0)("approvaldate")) Then

                txtAppDate.Value = dt.Rows(0)("approvaldate")
            End If
            hdnpatyp.Value = divLbl_pId.InnerText

            insstatus = dt.Rows(0)("INS_STATUS")
            Dim App1 As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL()
            Dim Weburl As New DataTable
            ' The first cell of Getweblink is the base web address for patient files. A null cell
            ' throws, which skips everything below, so the file links and status fields are not
            ' set.
            Weburl = App1.Getweblink
            Dim Weburl1 As String
            If IsDBNull(Weburl.Rows(0)(0)) Then
                Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
            Else
                Weburl1 = Weburl.Rows(0)(0).ToString()
            End If
            hdnPreReqStatus.Value = IIf(IsNothing(Request.QueryString("Status")), "", Request.QueryString("Status"))

            If Not hdnPreReqStatus.Value = "N" Then
                op_Status.Value = hdnPreReqStatus.Value

            End If
            ' Notifications can be sent only for approve or reject. For any other starting status
            ' the boxes are cleared and disabled, so no SMS or mail details go with a query save.
            If op_Status.Value = "A" Or op_Status.Value = "R" Then
                checkboxSendMail.Enabled = True
                checkboxSendSMS.Enabled = True
            Else
                checkboxSendSMS.Enabled = False
                checkboxSendMail.Enabled = False
                checkboxSendMail.Checked = False
                checkboxSendSMS.Checked = False
            End If
            hdnPtNo.Value = Request.QueryString("Pt_No").ToString()
            hdnIPNo.Value = dt.Rows(0)("ip_no")
            If Not IsDBNull(dt.Rows(0)("DO_CODE")) Then

                hdnDoCode.Value = dt.Rows(0)("DO_CODE")
            End If

            ' This replaces the SurReqType value written into hdnTbSlNo earlier, so after loading
            ' it holds the request number.
            hdnTbSlNo.Value = Request.QueryString("SlNo").ToString()
            ' Patient Claim Form
            If Not IsDBNull(dt.Rows(0)("sfilepath")) Then
                ' A stored claim file gets a link under base/folder/patient/ClaimForm/name. The
                ' folder comes from PatientFileFolder: a missing setting gives "PatientDocs/", an
                ' empty one gives nothing, and any other value has "/" appended.
                hidFolderName.Value = "ClaimForm"
                Dim patientfolder As String = ConfigurationManager.AppSettings("PatientFileFolder")
                If IsNothing(patientfolder) Then
                    patientfolder = "PatientDocs/"
                ElseIf String.IsNullOrEmpty(patientfolder) Then
                    patientfolder = ""
                Else
                    patientfolder += "/"
                End If

                _a_claim.HRef = Weburl1 & "/" & patientfolder & hdnPtNo.Value + "/" & hidFolderName.Value.Trim() & "/" & dt.Rows(0)("sfilepath")
                Dim LastIndex As Integer
                Dim Len As Integer
                Dim filenm As String

                ' LastIndex and Len are computed, but the displayed name is the whole stored
                ' value, not only the part after the last "/".
                LastIndex = dt.Rows(0)("sfilepath").ToString().LastIndexOf("/") + 1
                Len = dt.Rows(0)("sfilepath").ToString().Length - (dt.Rows(0)("sfilepath").ToString().LastIndexOf("/") + 1)
                filenm = dt.Rows(0)("sfilepath").ToString()
                _a_claim.Visible = True
                ImgClaim.Visible = True
                _a_claim.InnerText = filenm
                ' The stored claim file name goes into view state, so a later save sends it again
                ' even if nothing new is uploaded.
                Me.ViewState("ClaimWeburl") = filenm
                ' The approval-file branch below writes 4 over this 3, so when both files exist
                ' the field ends as 4.
                hdnCheckFileUploaded1.Value = 3
            Else
                If claim_fileupload.HasFile Then
                    ImgClaim.Visible = True
                Else
                    _a_claim.HRef = ""
                    _a_claim.Visible = False
                    ImgClaim.Visible = False
                    _a_claim.InnerText = ""

                End If
            End If
            ' The approval file follows the same link pattern as the claim file, using the
            ' SurgeryRequest subfolder.
            If Not IsDBNull(dt.Rows(0)("apprfilepath")) Then
                hidFolderName.Value = "SurgeryRequest"
                Dim patientfolder As String = ConfigurationManager.AppSettings("PatientFileFolder")
                If IsNothing(patientfolder) Then
                    patientfolder = "PatientDocs/"
                ElseIf String.IsNullOrEmpty(patientfolder) Then
                    patientfolder = ""
                Else
                    patientfolder += "/"
                End If
                _a_file.HRef = Weburl1 & "/" & patientfolder + hdnPtNo.Value + "/" & hidFolderName.Value.Trim() & "/" & dt.Rows(0)("apprfilepath")
                Dim LastIndex As Integer
                Dim Len As Integer
                Dim filenm As String

                LastIndex = dt.Rows(0)("apprfilepath").ToString().LastIndexOf("/") + 1
                Len = dt.Rows(0)("apprfilepath").ToString().Length - (dt.Rows(0)("apprfilepath").ToString().LastIndexOf("/") + 1)
                filenm = dt.Rows(0)("apprfilepath").ToString()
                ImageFile.Visible = True
                _a_file.InnerText = filenm
                _a_file.Visible = True
                ImageFile.Visible = True
                hdnCheckFileUploaded1.Value = 4
            Else
                If txt_fileupload.HasFile Then
                    ImageFile.Visible = True
                Else
                    _a_file.HRef = ""
                    _a_file.InnerText = ""
                    _a_file.Visible = False
                    ImageFile.Visible = False
                End If

            End If
        Catch ex As Exception
            Dim GF As New GenFunction
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                           " , Exception: " & ex.Message & " Exception Path : " & _
                           System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Prefills the notification popups from the mail details of this request. DOCMAIL and UserMail
    ''' are joined, each followed by a comma, so two addresses become "a,b,". DOC_MOBILE is followed
    ''' by ";". Both the visible and hidden fields are set, because the save reads the hidden ones.
    ''' Row 0 must exist, or the exception is logged and the fields stay empty.
    ''' </summary>
    Private Sub LoadDefaultValues()
        Dim GF As New GenFunction
        Try

            Dim appBll As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL
            Dim dt, dtInstitutionId As New DataTable
            Dim GFf As New GenFunction
            Dim mail = New StringBuilder
            Dim mailToName As String
            Dim toMailId2 As String
            Dim Mobile = New StringBuilder
            Dim mobile2 As String
            Dim IM = "SurgeryRequest"
            dt = appBll.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)
            If Not IsDBNull(dt.Rows(0)("DOCMAIL")) Then
                mailToName = dt.Rows(0)("DOCMAIL")
                mail.Append(mailToName)
                mail.Append(",")
            End If
            If Not IsDBNull(dt.Rows(0)("UserMail")) Then
                toMailId2 = dt.Rows(0)("UserMail")
                mail.Append(toMailId2)
                mail.Append(",")
            End If
            toMailId.Text = mail.ToString()
            hidtoMailId.Value = mail.ToString()

            If Not IsDBNull(dt.Rows(0)("DOC_MOBILE")) Then
                mobile2 = dt.Rows(0)("DOC_MOBILE")
                Mobile.Append(mobile2)
                Mobile.Append(";")
            End If
            txtDocMob.Value = Mobile.ToString()
            hidtxtDocMob.Value = Mobile.ToString()
        Catch ex As Exception
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & _
                       System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Flag "A" handles the approval file in the SurgeryRequest folder, and any other flag handles
    ''' the claim file in ClaimForm. The file extension is checked against DocumentFileTypes before
    ''' FileUpload stores the file. The result is True only when FileUpload succeeds. Every early
    ''' exit returns False, and so does a logged exception.
    ''' </summary>
    Public Function uploadfile(ByVal _UploadFlag As String) As Boolean
        ViewState("Ftypes") = ".pdf"
        Dim PhyFileBll As New Cylaza.Sysatro.CAS.Domain.PhyFileBLL
        Dim dt As New DataTable
        Dim str_filename As String
        ' Posted files are first written to Documents\Temp, one level above the page's folder.
        ' FileUpload reads them back from there for the FTP transfer.
        Dim tempFolder As String = Server.MapPath(".") & "\..\Documents\Temp\"
        Dim patientNo As String = divLbl_pId.InnerText
        ' Only the part before the first "/" of the patient number names the folder, so "123/4"
        ' uses "123".
        Dim patientNoParts() As String = patientNo.Split(New Char() {"/"c})
        Dim folderName As String


        If _UploadFlag = "A" Then
            hidFolderName.Value = "SurgeryRequest"
        Else
            hidFolderName.Value = "ClaimForm"
        End If

        Dim Patientfolder As String = ConfigurationManager.AppSettings("PatientFileFolder")
        If IsNothing(Patientfolder) Then
            Patientfolder = "PatientDocs/"
        ElseIf String.IsNullOrEmpty(Patientfolder) Then
            Patientfolder = ""
        Else
            Patientfolder += "/"
        End If

        ' With PatientFileFolder missing, patient "123" and flag "A", this becomes
        ' "PatientDocs/123/SurgeryRequest".
        folderName = Patientfolder + patientNoParts(0).Trim() & "/" & hidFolderName.Value.Trim()

        Dim ClsDbFun As New ClassDbFunctions
        Try

            If _UploadFlag = "A" Then
                If txt_fileupload.HasFile Then
                    If txt_fileupload.HasFile Then

                        str_filename = txt_fileupload.FileName.Trim()
                        hdnCheckFileUploaded2.Value = 2
                        str_filename = txt_fileupload.FileName
                        hdnClaimFile.Value = txt_fileupload.FileName
                        Dim uploadedName As String = str_filename
                        ' The check looks for spaces or underscores but removes only spaces, so
                        ' "my scan_1.pdf" is stored as "myscan_1.pdf". This cleaned name is the
                        ' one kept in view state and uploaded.
                        If (uploadedName.Contains(" ") Or uploadedName.Contains("_")) Then

                            str_filename = uploadedName.Replace(" ", "")

                        End If

                        Dim name As String = txt_fileupload.FileName.Trim()
                        Me.ViewState("filename") = str_filename
                        lblClaim.Value = str_filename

                        Me.ViewState("sFileTypes") = ConfigurationManager.AppSettings("DocumentFileTypes")
                        Dim sFt As String = Me.ViewState("sFileTypes").ToString()
                        Dim extt() As String = sFt.Split(New Char() {","c})

                        ' The text after the last "." is compared with each trimmed list entry,
                        ' and empty entries are skipped. With "pdf, jpg", a file named "x.jpg"
                        ' matches " jpg" after trimming. A name with no dot compares the whole
                        ' name.
                        Dim matchingTypes As IEnumerable(Of String) = From type In extt Where type.Trim = str_filename.Substring(str_filename.LastIndexOf(".") + 1).Trim And Not type = "" Select type
                        ' FirstOrDefault returns Nothing when nothing matches, and in Visual Basic
                        ' Nothing equals "", so an unmatched extension is refused.
                        If matchingTypes.FirstOrDefault = "" Then
                            RunScript("ShowError('Warning','Uploaded file type is not allowed');", False)
                            Exit Function
                        End If


                        If FileUpload(Me.ViewState("filename"), tempFolder, folderName, "PatientDocs/" & patientNoParts(0).Trim() & "/", _UploadFlag) Then

                            RunScript("ShowError('Warning','File uploaded.');", False)
                            Return True
                        Else

                            ' A blank posted name exits without a message and returns False.
                            If txt_fileupload.FileName = "" Then

                                Exit Function
                            Else
                                RunScript("ShowError('Warning','Upload failed');", False)
                                txt_fileupload.Focus()
                                Return False
                            End If
                        End If
                    End If
                Else

                    txt_fileupload.Focus()

                    RunScript("ShowError('Warning','Approval file cannot be blank');", False)

                    Return False
                End If
            Else

                ' The claim branch keeps the posted name as it is, spaces included. It marks
                ' hdnCheckFileUploaded1 as 1 before the type check.
                If claim_fileupload.HasFile Then
                    If claim_fileupload.HasFile Then
                        str_filename = claim_fileupload.FileName
                        Me.ViewState("filename") = claim_fileupload.FileName.Trim()
                        str_filename = claim_fileupload.FileName
                        hdnClaimFile.Value = claim_fileupload.FileName
                        lblFile.Value = str_filename
                        Dim uploadedName As String = claim_fileupload.FileName
                        Dim name As String = claim_fileupload.FileName
                        hdnCheckFileUploaded1.Value = 1

                        Me.ViewState("sFileTypes") = ConfigurationManager.AppSettings("DocumentFileTypes")
                        Dim sFt As String = Me.ViewState("sFileTypes").ToString()
                        Dim extt() As String = sFt.Split(New Char() {","c})

                        Dim matchingTypes As IEnumerable(Of String) = From type In extt Where type.Trim = str_filename.Substring(str_filename.LastIndexOf(".") + 1).Trim And Not type = "" Select type
                        If matchingTypes.FirstOrDefault = "" Then
                            RunScript("ShowError('Warning','Uploaded file type is not allowed');", False)
                            Exit Function
                        End If

                        ' This folder argument uses the configured folder plus "/", whereas the
                        ' approval branch passes the fixed "PatientDocs/".
                        If FileUpload(Me.ViewState("filename"), tempFolder, folderName, Patientfolder & "/" & patientNoParts(0).Trim() & "/", _UploadFlag) Then

                            RunScript("ShowError('Warning','File uploaded.');", False)
                            Return True
                        Else

                            If claim_fileupload.FileName = "" Then

                                Exit Function
                            Else
                                RunScript("ShowError('Warning','Upload failed');", False)
                                txt_fileupload.Focus()
                                Return False
                            End If
                        End If
                    End If
                Else

                    txt_fileupload.Focus()

                    RunScript("ShowError('Warning','Calim file cannot be blank');", False)

                    Return False
                End If
            End If

        Catch ex As Exception
            Dim GF As New GenFunction
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            " , Exception: " & ex.Message & " Exception Path : " & _
                            System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function

    ''' <summary>
    ''' Clears the SMS popup, both the visible inputs and their hidden copies. SMS calls it after a
    ''' record is stored, so the next send starts empty.
    ''' </summary>
    Public Sub ClearPopUpSms()
        Dim GF As New GenFunction
        Try
            txtDocMob.Value = String.Empty
            hidtxtDocMob.Value = ""
            textMax.Text = String.Empty
            hidtextMax.Value = ""

            txtRemarksData.Value = String.Empty
            hidtxtRemarks.Value = ""
        Catch ex As Exception
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name &
                      " , Exception: " & ex.Message & " Exception Path : " &
                      System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the mail popup's visible and hidden fields. MAIL calls it after a successful store.
    ''' </summary>
    Public Sub ClearPopUpMail()
        Dim GF As New GenFunction
        Try
            toMailId.Text = String.Empty
            ccMailIds.Value = String.Empty
            subMail.Value = String.Empty
            txtBoby.Text = String.Empty
            hidtoMailId.Value = ""
            hidccMailIds.Value = ""
            hidsubMail.Value = ""
            hidtxtBoby.Value = ""
        Catch ex As Exception
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name &
                      " , Exception: " & ex.Message & " Exception Path : " &
                      System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The folder is ensured on the FTP server first. The posted file is then saved to the temp
    ''' folder and, for an approval file, also to the shared path. Its name is recorded in the
    ''' hidden field and view state. Next the temp copy is read into memory, sent by FTP, and linked
    ''' on the page. The temp file is deleted only after a successful transfer. Any failure is
    ''' logged and the result is False.
    ''' </summary>
    Private Function FileUpload(ByVal FileName As String, ByVal sFilePath As String, ByVal folderName As String, ByVal patientfolder As String, ByVal _UploadFlag As String) As Boolean

        Dim preReqAppDto As New InsuranceDto()
        Dim ClsDbFun As New ClassDbFunctions
        Dim App As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL()
        Try

            Dim Bll As New Cylaza.Sysatro.CAS.Domain.SettingsBLL()
            Dim hospitalSettings As New Cylaza.Sysatro.CAS.Core.HospitalSettingsDto()
            hospitalSettings = Bll.GetHospitalSettings()
            ' With "report.pdf", i is 6, giving the parts "report" and "pdf", which are joined
            ' back into "report.pdf". The array is always three long, so the extension is always
            ' appended.
            Dim FileNameParts() As String = New String(2) {}
            Dim Fileandextension As String = ""
            Dim ext As String = ""
            Dim i As Integer
            Dim dtSMS = New DataTable
            Dim Weburl As DataTable
            dtSMS = App.BulkSms()
            If FolderCreate(folderName, hospitalSettings.FtpUserName, hospitalSettings.FtpPassword, hospitalSettings.FtpImagePath, patientfolder) Then
                i = FileName.LastIndexOf(".")
                If i > 0 Then
                    FileNameParts(0) = FileName.Substring(0, i)
                    FileNameParts(1) = FileName.Substring(i + 1)
                End If

                Fileandextension = FileNameParts(0)
                If FileNameParts.Length > 1 Then
                    Fileandextension = Fileandextension & "." & FileNameParts(1)
                End If
                If _UploadFlag = "A" Then
                    ' An approval file is written twice, once to the temp folder and once to the
                    ' shared path from BulkSms when one is set. The name goes into lblFile and
                    ' ViewState("Weburl") for the later save.
                    txt_fileupload.SaveAs(sFilePath & Fileandextension)
                    If dtSMS.Rows.Count > 0 Then
                        If Not IsDBNull(dtSMS.Rows(0)("SHAREDPATH")) Then
                            txt_fileupload.SaveAs(dtSMS.Rows(0)("SHAREDPATH").ToString() & "/" & Fileandextension)

                        End If

                    End If
                    lblFile.Value = Fileandextension
                    Me.ViewState("Weburl") = lblFile.Value
                    ImageFile.Visible = True
                ElseIf _UploadFlag = "C" Then

                    ' A claim file is written only to the temp folder, and its name goes into
                    ' lblClaim and ViewState("ClaimWeburl").
                    claim_fileupload.SaveAs(sFilePath & Fileandextension)
                    lblClaim.Value = Fileandextension
                    Me.ViewState("ClaimWeburl") = lblClaim.Value
                    ImgClaim.Visible = True
                End If

                Weburl = App.Getweblink

                Try

                    ' The FTP target is FtpImagePath/folderName/file. Passive binary mode without
                    ' keep-alive opens a fresh data connection for each upload.
                    Dim request As FtpWebRequest = CType(WebRequest.Create(hospitalSettings.FtpImagePath.Trim & "/" & folderName & "/" & Fileandextension), FtpWebRequest)
                    request.Method = WebRequestMethods.Ftp.UploadFile
                    request.Credentials = New NetworkCredential(hospitalSettings.FtpUserName, hospitalSettings.FtpPassword)
                    request.UsePassive = True
                    request.UseBinary = True
                    request.KeepAlive = False

                    Dim fstr As String = sFilePath & Fileandextension
                    ' The whole temp file is read into one byte array sized from its length before
                    ' it is sent. CInt limits the size to the Int32 range.
                    Dim fs As New System.IO.FileStream(fstr, IO.FileMode.OpenOrCreate)

                    Dim fileContents(CInt(fs.Length) - 1) As Byte
                    Try
                        fs.Read(fileContents, 0, CInt(fs.Length))
                        fs.Flush()
                        fs.Close()
                    Finally
                        If (fs IsNot Nothing) Then
                            fs.Dispose()
                        End If
                    End Try

                    request.ContentLength = fileContents.Length
                    Dim requestStream As Stream = request.GetRequestStream()
                    Try
                        requestStream.Write(fileContents, 0, fileContents.Length)
                    Finally
                        requestStream.Close()
                    End Try

                    ' The transfer finishes only when the response is fetched. A server error
                    ' arrives here as a WebException.
                    Dim response As FtpWebResponse = request.GetResponse()
                    response.Close()
                    Dim Weburl1 As String
                    ' This exception is not a WebException, so it skips the inner handler. The
                    ' outer handler returns False and leaves the temp file in place.
                    If IsDBNull(Weburl.Rows(0)(0)) Then
                        Throw New Exception("Feild HOC_WEB_IMAGEPATH in hospital table is empty")
                    Else
                        Weburl1 = Weburl.Rows(0)(0).ToString()
                    End If

                    If _UploadFlag = "A" Then

                        ImageFile.Visible = True
                        ' For example, the link becomes
                        ' base/PatientDocs/123/SurgeryRequest/report.pdf and shows the file name
                        ' as its text.
                        _a_file.HRef = Weburl1 & "/" & folderName & "/" & Fileandextension
                        _a_file.Title = Fileandextension
                        _a_file.Visible = True
                        _a_file.InnerText = Fileandextension
                        Me.ViewState("Weburl") = lblFile.Value

                        ImageFile.Visible = True
                    ElseIf _UploadFlag = "C" Then
                        Me.ViewState("ClaimWeburl") = Fileandextension
                        ImgClaim.Visible = True
                        _a_claim.Visible = True

                        _a_claim.HRef = Weburl1 & "/" & folderName & "/" & Fileandextension
                        _a_claim.Title = Fileandextension
                        _a_claim.InnerText = Fileandextension
                        Me.ViewState("ClaimWeburl") = lblClaim.Value

                    End If
                Catch ex As WebException
                    Dim GF As New GenFunction
                    GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                 " , Exception: " & ex.Message & " Exception Path : " & _
                                 System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
                    ' After logging, the exception is rethrown to the outer handler, which logs it
                    ' again and returns False. The temp file is not deleted.
                    Throw
                End Try

                File.Delete(sFilePath & Fileandextension)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Dim GF2 As New GenFunction
            GF2.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            " , Exception: " & ex.Message & " Exception Path : " & _
                            System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sends an FTP make-directory request for ftpPath/folder_name. A 550 reply, which a server
    ''' also gives when the directory already exists, counts as success. Any other WebException is
    ''' logged, and the function still returns True, so callers go on to the upload.
    ''' </summary>
    Private Function FolderCreate(ByVal folder_name As String, ByVal userName As String, ByVal pass As String, ByVal ftpPath As String, ByVal patientfolder As String) As Boolean
        Try
            Dim requestDir As FtpWebRequest = CType(WebRequest.Create(ftpPath & "/" & folder_name), FtpWebRequest)
            requestDir.Credentials = New NetworkCredential(userName, pass)
            requestDir.Method = WebRequestMethods.Ftp.MakeDirectory
            requestDir.KeepAlive = False
            Dim response = DirectCast(requestDir.GetResponse(), FtpWebResponse)
            response.Close()
        Catch ex As WebException
            Dim response = DirectCast(ex.Response, FtpWebResponse)
            If response IsNot Nothing AndAlso response.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                Return True
            End If
            If response IsNot Nothing Then response.Close()
            Dim GF2 As New GenFunction
            GF2.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            " , Exception: " & ex.Message & " Exception Path : " & _
                            System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

        Return True
    End Function
    ''' <summary>
    ''' The key is the current second plus a random number, so several calls in one postback rarely
    ''' collide and get registered separately. addScriptTag only wraps the code in document.ready.
    ''' The final True argument is what makes ScriptManager add the script tags.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    ''' <summary>
    ''' An empty message hides #divMessage. Otherwise the text is inserted as HTML and shown, and
    ''' with bAutoHide it fades out after 6000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim script As String
        If sMessage = "" Then
            script = "$('#divMessage').html('').hide();"
        Else
            script = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then
                script &= "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, Date.Now.ToString("yyyyMMddHHmmss") & Rnd(500), script, True)
    End Sub
    ''' <summary>
    ''' Builds the query-history HTML for divDetails and copies the newest external entry into the
    ''' form fields. The web base path is read outside the Try, so a null path raises to Page_Load.
    ''' Errors inside the Try are only logged.
    ''' </summary>
    Sub QueryLog(Optional ByVal Type As String = "")
        Dim GF As New GenFunction
        Dim bllSur As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL
        Dim Path As String
        Dim App1 As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL()
        Dim M As String
        Dim Weburl As New DataTable
        Weburl = App1.Getweblink
        Dim Weburl1 As String
        If IsDBNull(Weburl.Rows(0)(0)) Then
            Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
        Else
            Weburl1 = Weburl.Rows(0)(0).ToString()
        End If
        hidFolderName.Value = "SurgeryRequest"
        Dim Patientfolder As String = ConfigurationManager.AppSettings("PatientFileFolder")

        If IsNothing(Patientfolder) Then
            Patientfolder = "PatientDocs/"
        ElseIf String.IsNullOrEmpty(Patientfolder) Then
            Patientfolder = ""
        Else
            Patientfolder += "/"
        End If

        ' Unlike uploadfile, this path uses the full Pt_No value, not only the part before the
        ' first "/".
        Path = Patientfolder & Request.QueryString("Pt_No").ToString() & "/" & hidFolderName.Value.Trim()
        Try
            ' Rows are requested for this request number and the same "T"/"S" request type used by
            ' the save.
            Dim dt As DataTable = bllSur.GetQueryData(Request.QueryString("Slno").ToString(), IIf(Request("SurReqType") = "R", "T", "S"), "")
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                M = "<table id='tblIssItem' class='mdl_rigt_cntnt_table CommonTable' style='width:100%;height:auto;colour:black; border:none;padding:7px;'>"
                ' Tempdate starts at the first row's date, which gets a hidden header. A later row
                ' adds a visible header only when its date differs from the previous header. For
                ' dates X, X, Y, only the third row adds a visible header.
                Dim Tempdate = IIf(IsDBNull(dt.Rows(0)("QDATE")), "", dt.Rows(0)("QDATE"))
                For i As Integer = 0 To dt.Rows.Count - 1
                    If i = 0 Then
                        M += "<tr><td   style=' display:none;'><strong>"
                        M &= IIf(IsDBNull(dt.Rows(i)("QDATE")), "", dt.Rows(i)("QDATE"))
                        M += "</strong><img src='../Img/print.png' alt='Print' title='Print Query Log' style=' display:none;' id='btnPrint'></td></tr>"
                    Else
                        If Tempdate <> IIf(IsDBNull(dt.Rows(i)("QDATE")), "", dt.Rows(i)("QDATE")) Then
                            M += "<tr><td  class='HeadDt' colspan='1' align='center'><strong>"
                            M &= IIf(IsDBNull(dt.Rows(i)("QDATE")), "", dt.Rows(i)("QDATE"))
                            M += "</strong></td></tr>"
                            Tempdate = IIf(IsDBNull(dt.Rows(i)("QDATE")), "", dt.Rows(i)("QDATE"))
                        End If
                    End If

                    If dt.Rows(i)("TYPE") = "ASK" Then
                        M += "<tr>"
                        M += "<td align='left' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        M += "<div class='UserType' title='Insurance' style='background:yellow;color:black; !important'>I</div>"
                        If dt.Rows(i)("IQC_QUERYTYPE") <> "I" Then
                            M += "<img class='UserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'>"
                        End If
                        ' User names and query text are HTML-encoded, and attachment links are
                        ' attribute-encoded, so stored text is shown as text.
                        M &= "<div><i><strong>&nbsp;&nbsp;" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("USC_NAME")), "", dt.Rows(i)("USC_NAME"))) & "&nbsp;Asked >" & "</strong></i> "
                        M &= "<i><strong>" & IIf(IsDBNull(dt.Rows(i)("QDATETIME")), "", Format(dt.Rows(i)("QDATETIME"), "dd/MM/yyyy " & " hh:mm:ss tt")) & "</strong></i></div>"
                        M &= "<div class='Query' title='" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("USC_NAME")), "", dt.Rows(i)("USC_NAME"))) & "&nbsp;Asked :&nbsp;" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))) & "' >"
                        M &= HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY")))
                        If Not IsDBNull(dt.Rows(i)("FILEPATH")) Then
                            M &= "<a target='_blank' href='" & HttpUtility.HtmlAttributeEncode(Weburl1 & "/" & Path & "/" & dt.Rows(i)("FILEPATH").ToString()) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                        End If
                        M += "</div>"
                        M += "</td>"
                        M += "</tr>"
                    ElseIf dt.Rows(i)("TYPE") = "REP" Then
                        M += "<tr>"
                        M += "<td align='right' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        M &= "<div><i><strong> < " & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("USC_NAME")), "", dt.Rows(i)("USC_NAME"))) & "&nbsp;Replied </strong></i>"
                        If dt.Rows(i)("IQC_QUERYASKTO") = "D" Then
                            M += "<div class='RUserType' title='Doctor' style='background:red  !important'>D</div>"
                        ElseIf dt.Rows(i)("IQC_QUERYASKTO") = "N" Then
                            M += "<div class='RUserType' title='Nurse' style='background:green !important'>N</div>"
                        Else
                            M += "<div class='RUserType' title='Insurance' style='background:yellow;color:black; !important'>I</div>"
                        End If
                        If dt.Rows(i)("IQC_QUERYTYPE") <> "I" Then
                            M += "<img class='RUserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'>"
                        End If
                        M &= "<i><strong>" & IIf(IsDBNull(dt.Rows(i)("QDATETIME")), "", Format(dt.Rows(i)("QDATETIME"), "dd/MM/yyyy" & " " & "hh:mm:ss tt")) & "</strong></i></div>"
                        M &= "<div class='RQuery' title='" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("USC_NAME")), "", dt.Rows(i)("USC_NAME"))) & "&nbsp;Replied :&nbsp;" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))) & "' >"
                        M &= HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY")))
                        If Not IsDBNull(dt.Rows(i)("FILEPATH")) Then
                            M &= "<a target='_blank' href='" & HttpUtility.HtmlAttributeEncode(Weburl1 & "/" & Path & "/" & dt.Rows(i)("FILEPATH").ToString()) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                        End If
                        M += "</div>"
                        M += "</td>"
                        M += "</tr>"
                    ElseIf dt.Rows(i)("TYPE") = "EXTSUBMIT" Then
                        M += "<tr>"
                        M += "<td align='left' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        If dt.Rows(i)("IQC_QUERYTYPE") = "E" Then
                            M += "<span class='UserType' tooltip='External Query Submitted' style='background:#4D73FC !important'>Submitted</span>"
                        End If
                        M &= "<div><i><strong>" & IIf(IsDBNull(dt.Rows(i)("QDATETIME")), "", Format(dt.Rows(i)("QDATETIME"), "dd/MM/yyyy" & " " & "hh:mm:ss tt")) & "</strong></i></div>"
                        M &= "<div class='Query' title='" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("USC_NAME")), "", dt.Rows(i)("USC_NAME"))) & "&nbsp;Asked :&nbsp;" & HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))) & "' >"
                        M &= HttpUtility.HtmlEncode(IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY")))
                        If Not IsDBNull(dt.Rows(i)("FILEPATH")) Then
                            M &= "<a target='_blank' href='" & HttpUtility.HtmlAttributeEncode(Weburl1 & "/" & Path & "/" & dt.Rows(i)("FILEPATH").ToString()) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                        End If
                        M += "</div>"
                        M += "</td>"
                        M += "</tr>"
                    End If

                    ' The final row sets the form's starting values. For an external ("E") entry,
                    ' an ASK fills the asked box and clears the reply, a REP fills the reply, and
                    ' an EXTSUBMIT fills the remarks. A row of any other type only re-enables the
                    ' asked box.
                    If i = dt.Rows.Count - 1 Then
                        If dt.Rows(i)("IQC_QUERYTYPE") = "E" Then
                            If dt.Rows(i)("TYPE") = "ASK" Then
                                Me.txt_queryasked.Value = IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))
                                txt_queryreplied.Value = ""
                            ElseIf dt.Rows(i)("TYPE") = "REP" Then
                                txt_queryreplied.Value = IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))
                            ElseIf dt.Rows(i)("TYPE") = "EXTSUBMIT" Then
                                txtRemarks.Value = IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))
                            End If
                            If Not IsDBNull(dt.Rows(i)("IQC_QUERYASKTO")) Then
                                qryAskTo.Value = IIf(IsDBNull(dt.Rows(i)("IQC_QUERYASKTO")), "", dt.Rows(i)("IQC_QUERYASKTO"))
                            End If
                            ' This depends on LoadPageContent having already set op_Status. With
                            ' status "W", the last query text replaces the remarks.
                            If op_Status.Value = "W" Then
                                txtRemarks.Value = IIf(IsDBNull(dt.Rows(i)("QUERY")), "", dt.Rows(i)("QUERY"))
                            End If
                        Else
                            txt_queryasked.Disabled = False
                        End If
                    End If
                Next
                M += " </table>"
            Else
                ' Without rows, a single "No Data Found." cell is shown. The legend below is
                ' appended in either case.
                M = "<table id='tblIssItem' class='mdl_rigt_cntnt_table CommonTable'  ><tr><td>No Data Found.</td></tr></table>"
            End If
            M += "<div style='position:fixed;bottom:130px;font-size: 11px; '> <table class='mdl_rigt_cntnt_table' style='width:100%;height:auto;colour:black; border:none;padding:0px;'><tr><td  align='left'><img class='UserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'><span class='UserTypeText' >Ext. Query</span><span class='UserType' title='Insurance' style='background:yellow;color:black; !important'>I</span><span class='UserTypeText' >Insurance</span><span class='UserType' title='Doctor' style='background:red !important'>D</span><span class='UserTypeText' >Doctor</span><span class='UserType' title='Nurse' style='background:green !important'>N</span><span class='UserTypeText' >Nurse</span><span class='UserType' title='Ext. Query Submitted' style='background:#4D73FC !important'>Submitted</span><span class='UserTypeText' >Ext. Query Submitted</span></td></tr></table> </div>"
            ' Any exception above is logged, and divDetails keeps its earlier content.
            divDetails.InnerHtml = M
        Catch ex As Exception
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name &
                                " , Exception: " & ex.Message & " Exception Path : " &
                                System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Stores a mail request on its own through AddingProcedureSendMailDetails with flag "M". It
    ''' uses the same checks and defaults as the save. The user code comes from US_CODE in the
    ''' request's mail details, and a null value becomes "". When the box is unchecked there is
    ''' nothing to send, and it returns True.
    ''' </summary>
    Public Function MAIL() As Boolean
        Dim appBll As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL
        Dim preReqAppDto As New InsurancePreRequestMasterDto()
        Dim SendMailsSmsDetails As New Cylaza.Sysatro.CAS.Core.SendMailsSmsDetails
        Dim dtSMS As New DataTable
        dtSMS = appBll.BulkSms()
        If Me.checkboxSendMail.Checked = True Then
            Dim dtDato = New DataTable
            If hidtoMailId.Value = "" Or hidtoMailId.Value = Nothing Then
                RunScript("ShowError('Warning','Please provide to mail address');")
                Me.toMailId.Focus()
                Return False
            End If
            If hidsubMail.Value = "" Or hidsubMail.Value = Nothing Then
                Me.subMail.Value = "Approval Status"
                hidsubMail.Value = "Approval Status"

            End If
            If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                Me.txtBoby.Text = Me.ViewState("msgContentSur")
                hidtxtBoby.Value = Me.ViewState("msgContentSur")
            End If
            Dim IM = "SurgeryRequest"
            dtDato = appBll.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)
            If hidtxtBoby.Value = "" Or hidtxtBoby.Value = Nothing Then
                Me.txtBoby.Text = Me.ViewState("msgContentSur")
                hidtxtBoby.Value = Me.ViewState("msgContentSur")
            End If
            If dtSMS.Rows.Count > 0 Then
                If Not IsDBNull(dtSMS.Rows(0)("SHAREDPATH")) AndAlso txt_fileupload.HasFile Then
                    txt_fileupload.SaveAs(dtSMS.Rows(0)("SHAREDPATH").ToString() & "/" & Me.ViewState("Weburl"))
                End If
            End If

            ' Row 0 must exist in dtDato. IIf evaluates both arguments, but reading the column is
            ' fine even when it holds DBNull.
            Dim UsCode As String = IIf(IsDBNull(dtDato.Rows(0)("US_CODE")), "", dtDato.Rows(0)("US_CODE"))
            Dim patId As String = divLbl_pId.InnerText


            SendMailsSmsDetails.EmailTo = hidtoMailId.Value
            SendMailsSmsDetails.EmailCc = hidccMailIds.Value
            SendMailsSmsDetails.EmailBcc = ""
            SendMailsSmsDetails.EmailFrom = ""

            SendMailsSmsDetails.EmailSubject = hidsubMail.Value
            SendMailsSmsDetails.EmailBody = hidtxtBoby.Value
            SendMailsSmsDetails.EmailSend = "N"
            SendMailsSmsDetails.Attachement = Me.ViewState("Weburl")
            ' IM is reused here as the channel flag passed to the store call.
            IM = "M"
            Dim status As Boolean = appBll.AddingProcedureSendMailDetails(patId, UsCode, SendMailsSmsDetails, IM)
            If status = True Then
                checkboxSendMail.Checked = False
                Call ClearPopUpMail()
                Return True
            Else
                Return False

            End If
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Stores an SMS request on its own with flag "S", using the mobile number, message and remarks
    ''' from the hidden fields. It returns True without doing anything when the SMS box is
    ''' unchecked. On success it unchecks the box and clears the popup.
    ''' </summary>
    Public Function SMS() As Boolean
        Dim appBll As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL
        Dim preReqAppDto As New InsurancePreRequestMasterDto()
        Dim SendMailsSmsDetails As New Cylaza.Sysatro.CAS.Core.SendMailsSmsDetails
        If Me.checkboxSendSMS.Checked = True Then
            Dim dtDato = New DataTable
            If hidtxtDocMob.Value = "" Or hidtxtDocMob.Value = Nothing Then
                RunScript("ShowError('Warning','Please provide to mobile number');")
                Me.txtDocMob.Focus()
                Return False
            End If
            If hidtextMax.Value = "" Or hidtextMax.Value = Nothing Then
                Me.textMax.Text = Me.ViewState("msgContentSur")
                hidtextMax.Value = Me.ViewState("msgContentSur")
            End If
            Dim IM = "SurgeryRequest"
            dtDato = appBll.GetMailDetailsByProcedureId(Request.QueryString("Slno").ToString(), IM)
            Dim UsCode As String = IIf(IsDBNull(dtDato.Rows(0)("US_CODE")), "", dtDato.Rows(0)("US_CODE"))

            Dim patId As String = divLbl_pId.InnerText

            SendMailsSmsDetails.MobileNo = hidtxtDocMob.Value
            SendMailsSmsDetails.Message = hidtextMax.Value
            SendMailsSmsDetails.Remarks = hidtxtRemarks.Value
            SendMailsSmsDetails.SendDate = DateTime.Now
            SendMailsSmsDetails.SmsFlag = "N"
            SendMailsSmsDetails.CreatedDate = DateTime.Now
            Dim Usflag = "S"
            Dim status As Boolean = appBll.AddingProcedureSendMailDetails(patId, UsCode, SendMailsSmsDetails, Usflag)
            If status = True Then
                checkboxSendSMS.Checked = False
                Call ClearPopUpSms()
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' A claim upload registers no #op_status change trigger, unlike the approval upload button.
    ''' </summary>
    Protected Sub btn_claimfile_Click(sender As Object, e As System.EventArgs) Handles btn_claimfile.Click

        If claim_fileupload.HasFile Then
            uploadfile("C")


        Else

            RunScript("ShowError('Warning','Choose a claim file to upload');", False)

        End If
    End Sub
    ''' <summary>
    ''' Called from client script with the keys ptno, type, divId, slno and flag. A missing key
    ''' throws before the Try. For "A" with flag "2", or "C" with flag "1", nothing is saved and
    ''' "rmvStatA" or "rmvStatC" is returned. Otherwise SaveFilePath runs and the returned text is
    ''' the divId on success or "False" on failure. For example, divId "A" with flag "1" and a
    ''' successful save returns "A".
    ''' </summary>
    <WebMethod()>
    Public Shared Function btnRemovAFileSatus(ByVal paramData As Dictionary(Of String, String)) As String
        Dim ptno = paramData("ptno")
        Dim ptyp = paramData("type")
        Dim div = paramData("divId")
        Dim slno = paramData("slno")
        Dim flag = paramData("flag")
        Try
            Dim bllChart As New Cylaza.Sysatro.CAS.Domain.InsuranceBLL
            Dim result2 As Boolean
            Dim result3 As Boolean
            Dim icount = 0
            Dim Gf As New GenFunction
            If div = "A" Then
                If flag = "2" Then
                    div = "rmvStatA"
                Else


                    ' type "R" maps to "T" and anything else to "S", matching the request-type
                    ' codes the save handler passes.
                    result2 = bllChart.SaveFilePath(slno, IIf(ptyp = "R", "T", "S"), "IP", ptno, "A", flag, "")
                    If Not result2 Then
                        icount = icount + 1
                        div = "A"
                    End If
                End If

            ElseIf div = "C" Then
                If flag = "1" Then
                    div = "rmvStatC"

                Else


                    result3 = bllChart.SaveFilePath(slno, IIf(ptyp = "R", "T", "S"), "IP", ptno, "C", flag, "")
                    If Not result3 Then
                        icount = icount + 1
                        div = "C"
                    End If
                End If
            End If

            If icount = 0 Then
            Else
                ' Assigning False to this String result yields the text "False", which the client
                ' receives.
                btnRemovAFileSatus = False
                Exit Function
            End If
        Catch ex As Exception
            Dim GF As New GenFunction
            GF.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            " , Exception: " & ex.Message & " Exception Path : " & _
                            System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        ' After a caught exception, this returns whatever div held at that point.
        btnRemovAFileSatus = div.ToString()
    End Function
    ''' <summary>
    ''' Reads patient file category "Y" for PT_NO and keeps the first row's slno and Name in hidden
    ''' fields. Page_Load calls it first, so later loaders overwrite hidFolderName.
    ''' </summary>
    Private Sub LoadPatFiles()
        Dim Dt As New DataTable
        Dim SbFileDisplay As New StringBuilder
        Dim phyFileBll As New Cylaza.Sysatro.CAS.Domain.PhyFileBLL
        Dt = phyFileBll.GetPhyFileCategory("Y", Request("PT_NO"), 0, True, False, "")
        If Dt.Rows.Count > 0 Then
            hidphyslno.Value = Dt.Rows(0)("slno").ToString.Trim
            hidFolderName.Value = Dt.Rows(0)("Name").ToString.Trim
        End If
    End Sub
End Class
