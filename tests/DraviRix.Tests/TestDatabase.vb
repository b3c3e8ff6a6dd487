' Points the program's connection string at the SQL Server stand-in that tests/run.sh started.
' The forms share one display and one database, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestDatabase
    Sub Connect()
        mdlStartUp.g_strConnectionString = Environment.GetEnvironmentVariable("DRAVIRIX_CONNECTION")
    End Sub

    ' A text that no other test uses, so that each test finds only its own rows.
    Function Unique(strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' The rows that a view's last search bound to its grid.
    Function Shown(dg As Infragistics.Win.UltraWinGrid.UltraGrid) As DataRowCollection
        Return CType(dg.DataSource, DataSet).Tables(0).Rows
    End Function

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
