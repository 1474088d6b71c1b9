Imports Microsoft.Data.SqlClient

' The test's own SqlClient connection to the database stand-in that ./run.sh test started.
Public Module Db
    Public ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("DB_CONNECTION"),
        "Data Source=127.0.0.1,14330;Initial Catalog=shop;User ID=sa;Password=x;Encrypt=False")

    Private Function Command(connection As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, connection)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ' Runs sql with @p0, @p1, ... bound to values; returns the first column of the first row.
    Public Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Return Command(connection, sql, values).ExecuteScalar()
        End Using
    End Function

    ' Inserts a row and returns its new id.
    Public Function Insert(sql As String, table As String, ParamArray values As Object()) As Integer
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Command(connection, sql, values).ExecuteNonQuery()
            Return CInt(Command(connection, "select max(id) from " & table, {}).ExecuteScalar())
        End Using
    End Function
End Module
