Imports System.Configuration
Imports Mono.Data.Sqlite

''' <summary>
''' The site's database: the connection named "CAS" in web.config, and the helpers that run
''' parameterised SQL on it. Values are bound in order as @p0, @p1, ...
''' </summary>
Public Class ClassDbFunctions

    Private Function GetConnection() As SqliteConnection
        Dim con As New SqliteConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
        con.Open()
        Return con
    End Function

    Private Function CreateCommand(ByVal con As SqliteConnection, ByVal sql As String, ByVal values() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, con)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using con = GetConnection(), adapter As New SqliteDataAdapter(CreateCommand(con, sql, values))
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    Public Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using con = GetConnection(), cmd = CreateCommand(con, sql, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

End Class
