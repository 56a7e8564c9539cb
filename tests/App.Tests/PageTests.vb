Imports System.Globalization
Imports System.IO
Imports System.Net

''' <summary>One test a job of the surgery approval page, run over HTTP against the served site.</summary>
Public Class PageTests
    ''' <summary>
    ''' Each string stops at Status=, and tests append the status the page opens with, such as N, Q
    ''' or A. Request 2's SurReqType R maps to table type T, which its queries use.
    ''' </summary>
    Private Const Request1 As String = "SlNo=1&Pt_No=P1001&SurReqType=S&Status="
    Private Const Request2 As String = "SlNo=2&Pt_No=P1002&SurReqType=R&Status="
    ''' <summary>
    ''' The invariant culture keeps the slashes of the page's dd/MM/yyyy fields on any machine; the
    ''' database side uses yyyy-MM-dd instead.
    ''' </summary>
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts from the seed rows.
        ' Disabled parallelisation stops one test resetting the database under another.
        Site.Reset()
    End Sub

    Private Shared Function Saved(ByVal html As String) As Boolean
        ' A save counts only when the page emits its ShowSuccess call; refusals emit ShowError
        ' instead.
        Return html.Contains("ShowSuccess();")
    End Function

    <Fact>
    Public Sub SignInGate_SendsVisitorWithoutSessionToSignIn()
        ' Nothing skips the sign-in, and redirects are not followed, so the test sees the 302
        ' itself and its Location.
        Dim visitor As New Site(Nothing)
        Dim response = visitor.GetRaw(Site.PagePath & "?" & Request1 & "N")
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.StartsWith("/Login.aspx?ReturnUrl=", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub View_ShowsRequestDefaultsAndQueryLog()
        Site.Exec("INSERT INTO QUERY_LOG (SLNO, REQ_TYPE, QUERY_TYPE, KIND, ASK_TO, QUERY, US_CODE, QDATETIME) VALUES (1, 'S', 'E', 'ASK', 'D', 'Need the CT report', 'INS1', datetime('now'))")
        Dim html = New Site().Open(Request1 & "R&IpNo=IP2001&DoCode=D01&AdmitDate=2026-12-01")
        ' Besides the query parameters echoed into the script, these check the request's cells and
        ' dates, the recipient list ending in a comma, the mobile ending in a semicolon, status R
        ' preselected and the logged ask.
        For Each expected In {"'&DoCode=' + 'D01' + '&AdmitDate=' + '2026-12-01'", ">Mr.RAVI KUMAR<", ">Laparoscopic Appendectomy<", ">Dr. Arun Menon<", ">Ward 3 East<", ">IP2001<",
                          ">" & DateTime.Today.AddDays(3).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "<", ">" & Today & "<",
                          "value=""arun.menon@hospital.test,nila.nurse@hospital.test,""", "value=""9876543210;""", ">pdf, jpg, jpeg, png<",
                          "selected=""selected"" value=""R""", "Asha Insurance&nbsp;Asked", "Need the CT report"}
            Assert.Contains(expected, html)
        Next
        ' WebForms adds aspNetDisabled to a disabled control, so no BlueRoundBox control may
        ' render disabled for status R.
        Assert.DoesNotContain("class=""aspNetDisabled BlueRoundBox""", html)
    End Sub

    <Fact>
    Public Sub Approve_StoresCodeDateAndRemarks()
        Dim page As New Site()
        page.Open(Request1 & "N")
        ' Only the changed fields are passed; PostBack copies the rest, view state included, from
        ' the opened page.
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "A", "txtApprovalCode", "AP-77", "txtAppDate", Today, "txtRemarks", "Covered in full", "btSave", "Save"))))
        ' The date reads back as yyyy-MM-dd, and APPROVED_BY is the signed-in INS1.
        Assert.Equal({"A|AP-77|" & DateTime.Today.ToString("yyyy-MM-dd") & "|Covered in full|INS1"},
                     Site.Rows("SELECT INS_STATUS || '|' || APPROVAL_CODE || '|' || APPROVAL_DATE || '|' || REMARKS || '|' || APPROVED_BY FROM SURGERY_REQUEST WHERE SLNO = 1"))
    End Sub

    ''' <summary>
    ''' The cases are a missing code, a missing date, a past date, approving or rejecting while an
    ''' external query is open, and keeping Q unchanged. Attribute arguments must be constants, so
    ''' the marker today stands for Today.
    ''' </summary>
    <Theory>
    <InlineData("N", "A", "", "today", "Please enter approval code.")>
    <InlineData("N", "A", "AP-1", "", "Please enter approval date.")>
    <InlineData("N", "A", "AP-1", "01/01/2020", "Approval date cannot be less than current date.")>
    <InlineData("Q", "A", "AP-1", "today", "Please enter external query reply for corresponding external query ask")>
    <InlineData("Q", "R", "", "", "Please enter external query reply for corresponding external query ask")>
    <InlineData("Q", "Q", "", "", "Please change the status")>
    Public Sub Decision_RefusedWithWarning(ByVal status As String, ByVal chosen As String, ByVal code As String, ByVal appDate As String, ByVal warning As String)
        Dim page As New Site()
        page.Open(Request1 & status)
        Dim html = page.PostBack(Site.Fields("op_Status", chosen, "txtApprovalCode", code, "txtAppDate", If(appDate = "today", Today, appDate), "txt_queryasked", "Again?", "btSave", "Save"))
        Assert.Contains("ShowError('Warning','" & warning, html)
        Assert.False(Saved(html))
        ' The seed row is N, and opening with Q changes only what the page believes, so the row
        ' staying N shows that nothing was written.
        Assert.Equal({"N"}, Site.Rows("SELECT INS_STATUS FROM SURGERY_REQUEST WHERE SLNO = 1"))
    End Sub

    <Fact>
    Public Sub Reject_StoresStatusAndRemarksOnTypeT()
        Dim page As New Site()
        page.Open(Request2 & "N")
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "R", "txtRemarks", "Not covered by the policy", "btSave", "Save"))))
        Assert.Equal({"R|Not covered by the policy|INS1"}, Site.Rows("SELECT INS_STATUS || '|' || REMARKS || '|' || APPROVED_BY FROM SURGERY_REQUEST WHERE SLNO = 2 AND REQ_TYPE = 'T'"))
        Assert.Empty(Site.Rows("SELECT ID FROM SEND_MAIL_SMS"))
    End Sub

    <Fact>
    Public Sub Notify_QueuesSmsAndMailWithTypedText()
        Dim page As New Site()
        page.Open(Request1 & "R")
        ' Ticked checkboxes post on, as a browser does; the hid fields carry the typed SMS and
        ' mail text.
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "A", "txtApprovalCode", "AP-9", "txtAppDate", Today, "btSave", "Save",
            "checkboxSendSMS", "on", "hidtxtDocMob", "9000000001", "hidtextMax", "Approved, see mail", "hidtxtRemarks", "sms note",
            "checkboxSendMail", "on", "hidtoMailId", "ward@hospital.test", "hidccMailIds", "cc@hospital.test", "hidsubMail", "Approval AP-9", "hidtxtBoby", "Surgery approved."))))
        ' The SMS row comes before the mail row by ID, and both carry patient P1001, user INS1 and
        ' mark N.
        Assert.Equal({"S|P1001|INS1|9000000001|Approved, see mail|sms note|N", "M|P1001|INS1|ward@hospital.test|cc@hospital.test|Approval AP-9|Surgery approved.|N"},
                     Site.Rows("SELECT FLAG || '|' || PT_NO || '|' || US_CODE || '|' || CASE FLAG WHEN 'S' THEN MOBILE_NO || '|' || MESSAGE || '|' || REMARKS || '|' || SMS_FLAG " &
                               "ELSE EMAIL_TO || '|' || EMAIL_CC || '|' || EMAIL_SUBJECT || '|' || EMAIL_BODY || '|' || EMAIL_SEND END FROM SEND_MAIL_SMS ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub Notify_MailAloneWithDefaultSubjectAndBody()
        Dim page As New Site()
        Site.Exec("UPDATE SMS_SETTINGS SET SHAREDPATH = '" & Path.Combine(Site.RepoDir, "var") & "'")
        page.Open(Request2 & "A")
        ' An empty subject and body leave the page to fill in defaults. The empty file part posts
        ' filename="" as a blank upload control does.
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "R", "txtRemarks", "No", "btSave", "Save", "checkboxSendMail", "on", "hidsubMail", "", "hidtxtBoby", ""), "txt_fileupload", "", {})))
        ' The recipients come from request 2's doctor and user, and the body names the rejection.
        Assert.Equal({"M|sara.paul@hospital.test,nila.nurse@hospital.test,|Approval Status|Your insurance approval request has been Rejected"},
                     Site.Rows("SELECT FLAG || '|' || EMAIL_TO || '|' || EMAIL_SUBJECT || '|' || EMAIL_BODY FROM SEND_MAIL_SMS"))
    End Sub

    <Fact>
    Public Sub QueryExchange_AskReplySubmitAreLoggedAndShown()
        Dim page As New Site()
        page.Open(Request1 & "N")
        ' Ask, reply and submit are each posted on a fresh open with the status just stored,
        ' because the status in the URL drives the page.
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "Q", "qryAskTo", "D", "txt_queryasked", "Send the discharge summary", "btSave", "Save"))))
        page.Open(Request1 & "Q")
        Assert.Contains("Send the discharge summary", page.Html)
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "D", "txt_queryreplied", "Summary sent", "btSave", "Save"))))
        page.Open(Request1 & "D")
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "W", "txtRemarks", "Submitted to the insurer", "btSave", "Save"))))
        Assert.Equal({"W"}, Site.Rows("SELECT INS_STATUS FROM SURGERY_REQUEST WHERE SLNO = 1"))
        ' All three entries are external. The reply and the submission carry ASK_TO D over, and
        ' the submission's text comes from txtRemarks.
        Assert.Equal({"E|ASK|D|Send the discharge summary|INS1", "E|REP|D|Summary sent|INS1", "E|EXTSUBMIT|D|Submitted to the insurer|INS1"},
                     Site.Rows("SELECT QUERY_TYPE || '|' || KIND || '|' || ASK_TO || '|' || QUERY || '|' || US_CODE FROM QUERY_LOG ORDER BY ID"))
        Dim html = page.Open(Request1 & "W")
        ' The ask must render before the reply, which rests on the log's time-then-ID order.
        Assert.True(html.IndexOf("Asha Insurance&nbsp;Asked") < html.IndexOf("Asha Insurance&nbsp;Replied"))
        Assert.Contains(">Submitted</span>", html)
    End Sub

    Private Shared Function DocStore(ByVal relative As String) As String
        ' This is where the test site keeps uploads, under the repository's var folder.
        Return Path.Combine(Site.RepoDir, "var", "docstore", relative)
    End Function

    <Fact>
    Public Sub ClaimUpload_ReachesDocumentStoreAndIsLinked()
        Dim page As New Site()
        page.Open(Request1 & "N")
        ' A claim upload for patient P1001 must land in that patient's ClaimForm folder and appear
        ' as the claim link.
        Dim html = page.PostBack(Site.Fields("btn_claimfile", "Upload"), "claim_fileupload", "claim-form.pdf", Text.Encoding.ASCII.GetBytes("%PDF-1.4 claim"))
        Assert.Contains("ShowError('Warning','File uploaded.')", html)
        Dim link = Regex.Match(html, "id=""_a_claim"" href=""([^""]*)""").Groups(1).Value
        Assert.Equal("http://127.0.0.1:8080/docs/PatientDocs/P1001/ClaimForm/claim-form.pdf", link)
        ' The link is fetched back through the site with Root removed, so the stored bytes are
        ' checked end to end.
        Assert.Equal("%PDF-1.4 claim", page.GetRaw(link.Substring(Site.Root.Length)).Content.ReadAsStringAsync().Result)
    End Sub

    ''' <summary>
    ''' Executable and batch names are refused by their extension. Nothing posts no file part, so
    ''' the page must say which upload is missing.
    ''' </summary>
    <Theory>
    <InlineData("btn_claimfile", "claim_fileupload", "setup.exe", "Uploaded file type is not allowed")>
    <InlineData("btn_upload", "txt_fileupload", "approval.bat", "Uploaded file type is not allowed")>
    <InlineData("btn_claimfile", Nothing, Nothing, "Choose a claim file to upload")>
    <InlineData("btn_upload", Nothing, Nothing, "Choose an approval file to upload")>
    Public Sub Upload_RefusedWithWarning(ByVal button As String, ByVal fileField As String, ByVal fileName As String, ByVal warning As String)
        Dim page As New Site()
        page.Open(Request1 & "N")
        Dim html = page.PostBack(Site.Fields(button, "Upload"), fileField, fileName, Text.Encoding.ASCII.GetBytes("MZ"))
        Assert.Contains("ShowError('Warning','" & warning & "')", html)
        Assert.False(File.Exists(DocStore("PatientDocs/P1001/ClaimForm/" & fileName)) Or File.Exists(DocStore("PatientDocs/P1001/SurgeryRequest/" & fileName)))
    End Sub

    <Fact>
    Public Sub ApprovalUpload_IsStoredOnApproveAndLinkedOnNextOpen()
        Dim page As New Site()
        page.Open(Request1 & "N")
        Dim html = page.PostBack(Site.Fields("btn_upload", "Upload"), "txt_fileupload", "approval.pdf", Text.Encoding.ASCII.GetBytes("%PDF-1.4 approval"))
        Assert.Contains("ShowError('Warning','File uploaded.')", html)
        Assert.Equal("%PDF-1.4 approval", File.ReadAllText(DocStore("PatientDocs/P1001/SurgeryRequest/approval.pdf")))
        Assert.True(Saved(page.PostBack(Site.Fields("op_Status", "A", "txtApprovalCode", "AP-5", "txtAppDate", Today, "btSave", "Save"))))
        ' The approve save records the uploaded name, which the next open turns into a link.
        Assert.Equal({"approval.pdf"}, Site.Rows("SELECT APPROVAL_FILE FROM SURGERY_REQUEST WHERE SLNO = 1"))
        Assert.Contains("href=""http://127.0.0.1:8080/docs/PatientDocs/P1001/SurgeryRequest/approval.pdf""", page.Open(Request1 & "A"))
    End Sub

    <Fact>
    Public Sub RemoveFile_ClearsStoredPathOfEitherType()
        ' Both requests start with both names set, so each removal shows as exactly one cleared
        ' column.
        Site.Exec("UPDATE SURGERY_REQUEST SET APPROVAL_FILE = 'a.pdf', CLAIM_FILE = 'c.pdf'")
        Dim page As New Site()
        Assert.Equal("{""d"":""A""}", page.CallPageMethod("btnRemovAFileSatus", "{""paramData"":{""ptno"":""P1002"",""type"":""R"",""divId"":""A"",""slno"":""2"",""flag"":""""}}"))
        Assert.Equal("{""d"":""C""}", page.CallPageMethod("btnRemovAFileSatus", "{""paramData"":{""ptno"":""P1001"",""type"":""S"",""divId"":""C"",""slno"":""1"",""flag"":""3""}}"))
        ' The first call clears request 2's approval file and the second clears request 1's claim
        ' file. The third call, with flag 2, answers rmvStatA and leaves request 1's approval file
        ' in place, as the rows show.
        Assert.Equal("{""d"":""rmvStatA""}", page.CallPageMethod("btnRemovAFileSatus", "{""paramData"":{""ptno"":""P1001"",""type"":""S"",""divId"":""A"",""slno"":""1"",""flag"":""2""}}"))
        Assert.Equal({"1|a.pdf|", "2||c.pdf"}, Site.Rows("SELECT SLNO || '|' || IFNULL(APPROVAL_FILE, '') || '|' || IFNULL(CLAIM_FILE, '') FROM SURGERY_REQUEST ORDER BY SLNO"))
        ' With the claim name cleared, the page renders no claim link.
        Assert.DoesNotContain("id=""_a_claim""", page.Open(Request1 & "A"))
    End Sub

End Class
