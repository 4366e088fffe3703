Imports System.Data.SQLite

''' <summary>Reads and writes the database that the module's connection string points at.</summary>
Friend Module TestDb

    Function Query(sql As String) As DataTable
        Dim dt As New DataTable
        Using conn As New SQLiteConnection(WebApi_VarsSubsFunc.mStrSQLiteConnString)
            ' Fill opens and closes the connection itself.
            Call New SQLiteDataAdapter(sql, conn).Fill(dt)
        End Using
        Return dt
    End Function

    Sub Exec(sql As String, ParamArray values As Object())
        Using conn As New SQLiteConnection(WebApi_VarsSubsFunc.mStrSQLiteConnString)
            conn.Open()
            Dim cmd As New SQLiteCommand(sql, conn)
            ' Values bind by position to @p0, @p1 and so on, so the SQL must use those names. A
            ' name may repeat, as with @p1 for the two passwords.
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
