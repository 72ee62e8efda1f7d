Namespace Cylaza.Mediware.CAS.SqlDataLayer
    '******* RUNS SQL ON THE "CAS" CONNECTION STRING; VALUES ARE BOUND IN ORDER AS @p0, @p1, ...
    Public Class SqlHelper
        Public Shared Function OpenConnection() As Npgsql.NpgsqlConnection
            ' Each call opens a new connection from the "CAS" connection string; the caller owns
            ' it and must dispose it.
            Dim con As New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        Public Shared Function CreateCommand(ByVal con As Npgsql.NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Npgsql.NpgsqlCommand
            Dim cmd As New Npgsql.NpgsqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                ' A Nothing value is sent as an empty string, which is why the queries' (@pN = ''
                ' OR ...) filters also match everything when Nothing is passed.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), ""))
            Next
            Return cmd
        End Function

        Public Shared Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' Fill runs the command, and leaving Using closes the connection, so the returned
            ' table no longer needs the database.
            Using con = OpenConnection(), da As New Npgsql.NpgsqlDataAdapter(CreateCommand(con, sql, values))
                da.Fill(dt)
            End Using
            Return dt
        End Function
    End Class
End Namespace
