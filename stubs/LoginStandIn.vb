' STAND-IN: the hospital system's sign-in page, which this page does not hold. It signs in a
' user code that is in the USERS table (Session("UsCode")) and returns to ReturnUrl; it
' refuses any other code. No password: the real sign-in service is not rebuilt here.
Imports System.Web.SessionState

Public Class LoginStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim usCode As String = context.Request("UsCode")
        Dim returnUrl As String = If(context.Request("ReturnUrl"), "")
        Dim message As String = ""
        If Not String.IsNullOrEmpty(usCode) Then
            Dim Db As New ClassDbFunctions
            If Db.GetDataTable("SELECT US_CODE FROM USERS WHERE US_CODE = @p0", usCode).Rows.Count > 0 Then
                context.Session("UsCode") = usCode
                If returnUrl.StartsWith("/") Then
                    context.Response.Redirect(returnUrl, False)
                    Return
                End If
                message = "<p>Signed in as " & HttpUtility.HtmlEncode(usCode) & ".</p>"
            Else
                context.Response.StatusCode = 403
                message = "<p>Unknown user code.</p>"
            End If
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body>" & message &
            "<form method=""post""><input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
            "User code <input name=""UsCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
    End Sub

End Class
