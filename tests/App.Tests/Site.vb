Imports System.IO
Imports System.Net
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser's view of the site that scripts/test starts on 127.0.0.1:8080: sign in through the
''' stand-in, open the page, post it back with its fields, and read the site's database.
''' </summary>
Public Class Site
    Public Const Root As String = "http://127.0.0.1:8080"
    Public Const PagePath As String = "/Insurance/SurgeryDetailsViewToApprove.aspx"
    Public Shared ReadOnly RepoDir As String = FindRepo()
    Private ReadOnly Client As HttpClient
    Public Html As String = ""
    Private Url As String = ""

    Public Sub New(Optional ByVal usCode As String = "INS1")
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False})
        If usCode IsNot Nothing Then Client.GetAsync(Root & "/Login.aspx?UsCode=" & usCode).Result.EnsureSuccessStatusCode()
    End Sub

    Private Shared Function FindRepo() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(dir, "src", "App.vbproj"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Return dir
    End Function

    ''' <summary>Puts the database back to the stand-in rows.</summary>
    Public Shared Sub Reset()
        Dim tables() As String = {"HOSPITAL", "SMS_SETTINGS", "USERS", "PATIENT", "DOCTOR", "NURSING_STATION", "SURGERY", "SURGERY_REQUEST", "QUERY_LOG", "SEND_MAIL_SMS", "PHY_FILE_CATEGORY"}
        Exec(String.Join(";", tables.Select(Function(t) "DELETE FROM " & t)) & ";" & File.ReadAllText(Path.Combine(RepoDir, "stubs", "seed.sql")))
    End Sub

    Private Shared Function OpenDatabase() As SqliteConnection
        Dim con As New SqliteConnection("Data Source=" & Path.Combine(RepoDir, "src", "App_Data", "cas.db"))
        con.Open()
        Return con
    End Function

    Public Shared Function Exec(ByVal sql As String) As Integer
        Using con = OpenDatabase(), cmd As New SqliteCommand(sql, con)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The first column of the query's rows, as text ("" for NULL).</summary>
    Public Shared Function Rows(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        Using con = OpenDatabase(), cmd As New SqliteCommand(sql, con), reader = cmd.ExecuteReader()
            While reader.Read()
                list.Add(If(reader.IsDBNull(0), "", reader(0).ToString()))
            End While
        End Using
        Return list
    End Function

    Public Function GetRaw(ByVal url As String) As HttpResponseMessage
        Return Client.GetAsync(Root & url).Result
    End Function

    ''' <summary>Opens the page with the query string, as the request list does.</summary>
    Public Function Open(ByVal query As String) As String
        Url = Root & PagePath & "?" & query
        Dim response = Client.GetAsync(Url).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return Html
    End Function

    ''' <summary>The fields a browser posts: hidden and text inputs, text areas and selected options.</summary>
    Private Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input [^>]*type=""(?:hidden|text)""[^>]*>")
            Dim name = Regex.Match(m.Value, "name=""([^""]*)""")
            If name.Success Then fields(name.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea name=""([^""]*)""[^>]*>([^<]*)</textarea>")
            fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value).TrimStart(ChrW(13), ChrW(10))
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]*)""[\s\S]*?</select>")
            fields(m.Groups(1).Value) = Regex.Match(m.Value, "selected=""selected"" value=""([^""]*)""").Groups(1).Value
        Next
        Return fields
    End Function

    ''' <summary>Posts the open page back with the changed fields and, if given, one file; returns the answer.</summary>
    Public Function PostBack(ByVal changes As Dictionary(Of String, String), Optional ByVal fileField As String = Nothing, Optional ByVal fileName As String = Nothing, Optional ByVal fileBytes() As Byte = Nothing) As String
        Dim content As New MultipartFormDataContent()
        Dim fields = FormFields()
        For Each kv In changes
            fields(kv.Key) = kv.Value
        Next
        For Each kv In fields
            content.Add(New StringContent(kv.Value), kv.Key)
        Next
        If fileField IsNot Nothing Then
            ' Written by hand so that, as from a browser, an empty upload control posts filename="".
            Dim file As New ByteArrayContent(fileBytes)
            file.Headers.Add("Content-Disposition", "form-data; name=""" & fileField & """; filename=""" & fileName & """")
            content.Add(file)
        End If
        Dim response = Client.PostAsync(Url, content).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return Html
    End Function

    ''' <summary>Calls the page method as the page's script does (JSON POST).</summary>
    Public Function CallPageMethod(ByVal name As String, ByVal json As String) As String
        Dim response = Client.PostAsync(Root & PagePath & "/" & name, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Public Shared Function Fields(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

End Class
