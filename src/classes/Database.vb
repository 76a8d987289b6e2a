Namespace Passwordstate

    ' The SQLite database that web.config names
    Public Class Database

        ' Runs the SQL with its values as the parameters @p0, @p1, ... and returns the rows it selects
        Public Shared Function Query(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
            Dim dt As New DataTable
            Using conn As New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
                Dim cmd As New SqliteCommand(SQL, conn)
                For i As Integer = 0 To Values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, Values(i))
                Next
                conn.Open()
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

    End Class

End Namespace
