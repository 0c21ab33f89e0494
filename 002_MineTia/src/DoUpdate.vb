''' <summary>
''' Widens several text columns of the _ACTIONTYPES, _JOBS and _FILES tables to nvarchar(MAX) over
''' one connection. It runs the ALTER statements in sequence and returns the caught exception, or
''' Nothing on success.
''' </summary>
Public Class DoUpdate
    Public Openedby As MainForm
    ''' <summary>
    ''' Must be assigned before Go is called, because the connection is built from it at call time.
    ''' </summary>
    Public dbconstring As String = ""
    Public Function Go() As Object
        Dim failure As Exception
        Dim sqlConnection1 As New SqlClient.SqlConnection(dbconstring)
        Dim Cmd As New SqlClient.SqlCommand

        Try
            '_ACTIONTYPES table
            Cmd.CommandText = "ALTER TABLE _ACTIONTYPES" & " ALTER COLUMN _DESCRIPTION nvarchar(MAX)"
            Cmd.Connection = sqlConnection1
            sqlConnection1.Open()
            ' Statements run one at a time; the first to throw skips the rest, and earlier
            ' alterations stay in place because no transaction wraps them.
            Cmd.ExecuteNonQuery()

            '_JOBS table
            Cmd.CommandText = "ALTER TABLE _JOBS" & " ALTER COLUMN _NAME nvarchar(MAX)"
            Cmd.ExecuteNonQuery()

            '_FILES table
            Cmd.CommandText = "ALTER TABLE _FILES" & " ALTER COLUMN _FILENAME nvarchar(MAX)"
            Cmd.ExecuteNonQuery()

            Cmd.CommandText = "ALTER TABLE _FILES" & " ALTER COLUMN _PATH nvarchar(MAX)"
            Cmd.ExecuteNonQuery()

            Cmd.CommandText = "ALTER TABLE _FILES" & " ALTER COLUMN _TYPE nvarchar(MAX)"
            Cmd.ExecuteNonQuery()

            sqlConnection1.Close()

            failure = Nothing

        Catch ex As Exception
            failure = ex
            sqlConnection1.Close()
        End Try

        Return failure

    End Function


End Class
