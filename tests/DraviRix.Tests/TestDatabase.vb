' Points the program's connection string at the SQL Server stand-in that tests/run.sh started.
Module TestDatabase
    Sub Connect()
        mdlStartUp.g_strConnectionString = Environment.GetEnvironmentVariable("DRAVIRIX_CONNECTION")
    End Sub

    Function Execute(strSQL As String, ParamArray aspParams() As SqlParameter) As Integer
        Using cn As New SqlConnection(mdlStartUp.g_strConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(strSQL, cn)
                cmd.Parameters.AddRange(aspParams)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function
End Module
