Imports System.Globalization
Imports System.IO

Public Class GenFunction

    ''' <summary>Sends a visitor without a signed-in user to the sign-in page, which returns to this URL.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UsCode") Is Nothing OrElse context.Session("UsCode").ToString() = "" Then
            context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ''' <summary>Parses text with the given format; False leaves the date unset.</summary>
    Public Function ConvertToDate(ByVal sDate As String, ByRef dDate As DateTime, ByVal sFormat As String) As Boolean
        Return DateTime.TryParseExact(sDate.Trim(), sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dDate)
    End Function

    ''' <summary>Appends the message and the exception to the site's log file, App_Data/ErrorLog.txt.</summary>
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sModule As String, ByVal sUser As String)
        Try
            Dim sFile As String = HttpContext.Current.Server.MapPath("~/App_Data/ErrorLog.txt")
            File.AppendAllText(sFile, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & sModule & " " & sUser & " " & sMessage & Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        Catch
        End Try
    End Sub

End Class
