Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>Surgery requests of the insurance desk: the request, its decision, query log, files and notifications.</summary>
    Public Class InsuranceBLL
        ''' <summary>
        ''' Each helper call opens and closes its own connection, so no transaction joins a status
        ''' update to the inserts that follow it; a failed insert leaves the earlier update stored.
        ''' </summary>
        Private ReadOnly Db As New ClassDbFunctions

        ''' <summary>Mode "Uniq": the one request SlNo of SurReqType (R for table type T, else S).</summary>
        Public Function GetSurgeryRequests(ByVal Mode As String, ByVal SlNo As String, ByVal PtNo As String, ByVal IpNo As String, ByVal Status As String, ByVal FromDate As Object, ByVal ToDate As Object, ByVal SurReqType As String, ByVal UsCode As String) As DataTable
            ' REQ_TYPE is T when SurReqType is R and S for any other value, so request 2 opened
            ' with R reads its T row. The inner PATIENT join drops a request that has no patient
            ' row, while the surgery, doctor and nursing station joins give DBNull when missing.
            Return Db.GetDataTable("SELECT p.SALDESC, p.PATIENTNAME, s.SRC_DESC, d.DOC_NAME, n.NSC_DESC, strftime('%d/%m/%Y', r.TBD_DATE) AS TBD_DATE, r.IP_NO AS ip_no, strftime('%d/%m/%Y', r.BKD_DATE) AS BKD_DATE, strftime('%d/%m/%Y', r.APPROVAL_DATE) AS approvaldate, r.INS_STATUS, r.DO_CODE, r.CLAIM_FILE AS sfilepath, r.APPROVAL_FILE AS apprfilepath " &
                "FROM SURGERY_REQUEST r JOIN PATIENT p ON p.PT_NO = r.PT_NO LEFT JOIN SURGERY s ON s.SRC_CODE = r.SRC_CODE LEFT JOIN DOCTOR d ON d.DO_CODE = r.DO_CODE LEFT JOIN NURSING_STATION n ON n.NSC_CODE = r.NSC_CODE " &
                "WHERE r.SLNO = @p0 AND r.REQ_TYPE = @p1", SlNo, IIf(SurReqType = "R", "T", "S"))
        End Function

        ''' <summary>Column 0: HOC_WEB_IMAGEPATH, the URL the document store is served at.</summary>
        Public Function Getweblink() As DataTable
            ' No WHERE or ORDER BY, so every HOSPITAL row comes back in the order SQLite returns
            ' them.
            Return Db.GetDataTable("SELECT HOC_WEB_IMAGEPATH FROM HOSPITAL")
        End Function

        ''' <summary>The doctor's mail and mobile and the requesting user's code and mail.</summary>
        Public Function GetMailDetailsByProcedureId(ByVal SlNo As String, ByVal ProcedureName As String) As DataTable
            ' SLNO alone picks the rows, so a number stored under both request types yields two
            ' rows; the left joins give DBNull for a missing doctor or user.
            Return Db.GetDataTable("SELECT d.DOC_MAIL AS DOCMAIL, u.US_MAIL AS UserMail, d.DOC_MOBILE, r.US_CODE FROM SURGERY_REQUEST r LEFT JOIN DOCTOR d ON d.DO_CODE = r.DO_CODE LEFT JOIN USERS u ON u.US_CODE = r.US_CODE WHERE r.SLNO = @p0", SlNo)
        End Function

        ''' <summary>
        ''' Returns every SMS_SETTINGS row's SHAREDPATH; the tests set it to a folder path on disk.
        ''' </summary>
        Public Function BulkSms() As DataTable
            Return Db.GetDataTable("SELECT SHAREDPATH FROM SMS_SETTINGS")
        End Function

        ''' <summary>
        ''' Stores the decision of Mode "Approve" or "Reject"; an empty file name keeps the stored one.
        ''' Then queues the SMS when Flag holds S and the mail when it holds M.
        ''' </summary>
        Public Function UpdateSurgeryRequestTable(ByVal Mode As String, ByVal SlNo As String, ByVal ApprovalDate As DateTime, ByVal ApprovalCode As String, ByVal Remarks As String, ByVal UsCode As String, ByVal ClaimFile As String, ByVal ApprovalFile As String, ByVal PatType As String, ByVal ReqType As String, ByVal PatId As String, ByVal Details As SendMailsSmsDetails, ByVal Flag As String) As Boolean
            ' Any exception is written to the log and turned into False, so callers see a failure
            ' only in the return value.
            Try
                ' Any Mode other than exactly Approve, Nothing included, stores R.
                Dim status As String = IIf(Mode = "Approve", "A", "R")
                ' NULLIF and then COALESCE keep the stored file when the new name is empty or
                ' Nothing. So ClaimFile "" leaves the claim file as it is, while approval.pdf
                ' replaces the approval file. The date is stored as yyyy-MM-dd text.
                If Db.ExecuteNonQuery("UPDATE SURGERY_REQUEST SET INS_STATUS = @p0, APPROVAL_DATE = @p1, APPROVAL_CODE = @p2, REMARKS = @p3, APPROVED_BY = @p4, " &
                        "CLAIM_FILE = COALESCE(NULLIF(@p5, ''), CLAIM_FILE), APPROVAL_FILE = COALESCE(NULLIF(@p6, ''), APPROVAL_FILE) WHERE SLNO = @p7 AND REQ_TYPE = @p8",
                        status, ApprovalDate.ToString("yyyy-MM-dd"), ApprovalCode, Remarks, UsCode, ClaimFile, ApprovalFile, SlNo, ReqType) = 0 Then
                    ' When no row matches SlNo and the table type, the method returns before any
                    ' notification is queued.
                    Return False
                End If
                ' Flag is searched for letters, so SM queues both, with the SMS first. A failed
                ' SMS insert skips the mail, though the status update stays stored.
                If Flag.Contains("S") AndAlso Not AddingProcedureSendMailDetails(PatId, UsCode, Details, "S") Then Return False
                If Flag.Contains("M") AndAlso Not AddingProcedureSendMailDetails(PatId, UsCode, Details, "M") Then Return False
                Return True
            Catch ex As Exception
                Dim GF As New GenFunction
                GF.AddToLogFile("Method : UpdateSurgeryRequestTable , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Logs an ask (Q external, I internal), a reply (D external, E internal) or an external
        ''' submission (W) by the signed-in user, and gives the request that status.
        ''' </summary>
        Public Function SaveQueryLog(ByVal SlNo As String, ByVal ReqType As String, ByVal Status As String, ByVal Query As String, ByVal DoCode As String, ByVal PtNo As String, ByVal AskTo As String, ByVal ClaimFile As String, ByVal PatType As String, ByVal IpNo As String, ByVal ModuleName As String, ByVal FilePath As String) As Boolean
            Try
                Dim queryType As String = IIf(Status = "I" Or Status = "E", "I", "E")
                Dim kind As String = IIf(Status = "Q" Or Status = "I", "ASK", IIf(Status = "W", "EXTSUBMIT", "REP"))
                ' INS_STATUS takes the raw code, so a replied request stands at D. If no request
                ' matches, nothing is logged.
                If Db.ExecuteNonQuery("UPDATE SURGERY_REQUEST SET INS_STATUS = @p0 WHERE SLNO = @p1 AND REQ_TYPE = @p2", Status, SlNo, ReqType) = 0 Then
                    Return False
                End If
                ' The user comes from the session, so outside a web request this line throws into
                ' the catch after the status is already saved. An empty FilePath or ClaimFile is
                ' stored as NULL.
                Db.ExecuteNonQuery("INSERT INTO QUERY_LOG (SLNO, REQ_TYPE, QUERY_TYPE, KIND, ASK_TO, QUERY, US_CODE, QDATETIME, FILEPATH, CLAIM_FILE, DO_CODE, PT_NO, PAT_TYPE, IP_NO, MODULE) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, datetime('now', 'localtime'), NULLIF(@p7, ''), NULLIF(@p8, ''), @p9, @p10, @p11, @p12, @p13)",
                    SlNo, ReqType, queryType, kind, AskTo, Query, HttpContext.Current.Session("UsCode"), FilePath, ClaimFile, DoCode, PtNo, PatType, IpNo, ModuleName)
                Return True
            Catch ex As Exception
                Dim GF As New GenFunction
                GF.AddToLogFile("Method : SaveQueryLog , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>The request's query log in time order, with QDATE (dd/MM/yyyy) for the date headers.</summary>
        Public Function GetQueryData(ByVal SlNo As String, ByVal ReqType As String, ByVal QueryType As String) As DataTable
            ' Ordering by time and then ID keeps entries from the same second in insertion order,
            ' so an ask logged before its reply is listed first.
            Return Db.GetDataTable("SELECT strftime('%d/%m/%Y', q.QDATETIME) AS QDATE, q.QDATETIME, q.KIND AS TYPE, q.QUERY_TYPE AS IQC_QUERYTYPE, q.ASK_TO AS IQC_QUERYASKTO, u.USC_NAME, q.QUERY, q.FILEPATH " &
                "FROM QUERY_LOG q LEFT JOIN USERS u ON u.US_CODE = q.US_CODE WHERE q.SLNO = @p0 AND q.REQ_TYPE = @p1 ORDER BY q.QDATETIME, q.ID", SlNo, ReqType)
        End Function

        ''' <summary>Queues the SMS (Flag "S") or the mail (Flag "M") of Details for the sender.</summary>
        Public Function AddingProcedureSendMailDetails(ByVal PatId As String, ByVal UsCode As String, ByVal Details As SendMailsSmsDetails, ByVal Flag As String) As Boolean
            Try
                ' Any Flag other than S writes a mail row.
                If Flag = "S" Then
                    ' SendDate, SmsFlag and CreatedDate are stored as given; the notify test
                    ' expects SmsFlag N, the mark the sender waits for.
                    Db.ExecuteNonQuery("INSERT INTO SEND_MAIL_SMS (PT_NO, US_CODE, FLAG, MOBILE_NO, MESSAGE, REMARKS, SEND_DATE, SMS_FLAG, CREATED_DATE) VALUES (@p0, @p1, 'S', @p2, @p3, @p4, @p5, @p6, @p7)",
                        PatId, UsCode, Details.MobileNo, Details.Message, Details.Remarks, Details.SendDate, Details.SmsFlag, Details.CreatedDate)
                Else
                    ' CREATED_DATE is the server's current time, not Details.CreatedDate.
                    Db.ExecuteNonQuery("INSERT INTO SEND_MAIL_SMS (PT_NO, US_CODE, FLAG, EMAIL_TO, EMAIL_CC, EMAIL_BCC, EMAIL_FROM, EMAIL_SUBJECT, EMAIL_BODY, EMAIL_SEND, ATTACHMENT, CREATED_DATE) VALUES (@p0, @p1, 'M', @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)",
                        PatId, UsCode, Details.EmailTo, Details.EmailCc, Details.EmailBcc, Details.EmailFrom, Details.EmailSubject, Details.EmailBody, Details.EmailSend, Details.Attachement, DateTime.Now)
                End If
                Return True
            Catch ex As Exception
                Dim GF As New GenFunction
                GF.AddToLogFile("Method : AddingProcedureSendMailDetails , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>Stores (or with "" clears) the approval (FileKind "A") or claim ("C") file name.</summary>
        Public Function SaveFilePath(ByVal SlNo As String, ByVal ReqType As String, ByVal PatType As String, ByVal PtNo As String, ByVal FileKind As String, ByVal Flag As String, ByVal FilePath As String) As Boolean
            Try
                ' Any FileKind other than A targets CLAIM_FILE; only the file name is bound as a
                ' parameter.
                Dim column As String = IIf(FileKind = "A", "APPROVAL_FILE", "CLAIM_FILE")
                ' Unlike the approve update, an empty FilePath clears the column. PT_NO must match
                ' as well, or nothing changes and False is returned.
                Return Db.ExecuteNonQuery("UPDATE SURGERY_REQUEST SET " & column & " = NULLIF(@p0, '') WHERE SLNO = @p1 AND REQ_TYPE = @p2 AND PT_NO = @p3", FilePath, SlNo, ReqType, PtNo) > 0
            Catch ex As Exception
                Dim GF As New GenFunction
                GF.AddToLogFile("Method : SaveFilePath , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

    End Class

End Namespace
