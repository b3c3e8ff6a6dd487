Imports System.Data.SqlClient

Friend NotInheritable Class clspLabel

    ' Accepts only column names, brackets, dots, commas and sort keywords in an ORDER BY clause
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows letters, digits, underscores, square brackets, dots, commas and
        ' spaces. For example, "[LabelCreatedDate] DESC, LabelID" passes, while "LabelID)" throws
        ' because of the parenthesis.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\., ]*$") Then
            Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#Region "GetDataSetSort Nothing SqlConnection"
    ''' <summary>
    ''' Each parameter name without its '@' must be a pLabel column. Every filter tests equality,
    ''' and all filters are joined with AND. The result table is named "pLabel".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This exception is caught below and wrapped again with the method's message
                ' prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@LabelIsPrinted" gives "[LabelIsPrinted] = @LabelIsPrinted".
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [LabelID], [LabelCreatedDate], [LabelIsPrinted] FROM [pLabel]"
            If strSQLFilters.Count > 0 Then strSQL &= " WHERE " & Join(strSQLFilters.ToArray, " AND ")
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        ' Assigning to the function name sets the value that is returned on normal
                        ' exit.
                        GetDataSetSort = New DataSet
                        daWorking.Fill(GetDataSetSort, "pLabel")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspLabel.GetDataSetSort: Error retrieving data from table ""pLabel"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Update Nothing SqlConnection"
    ' Marks every label in the first table of ds (by its LabelID) as printed.
    Friend Shared Sub Update(ByVal ds As DataSet)
        Dim strSQL As String
        Try
            strSQL = "UPDATE [pLabel] SET [LabelIsPrinted] = @LabelIsPrinted WHERE [LabelID] = @LabelID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' One command is reused for every row: the flag is bound once, and only
                    ' @LabelID changes per row.
                    scWorking.Parameters.Add("@LabelIsPrinted", SqlDbType.Bit).Value = True
                    scWorking.Parameters.Add("@LabelID", SqlDbType.UniqueIdentifier)
                    For Each drRow As DataRow In ds.Tables(0).Rows
                        ' Each row's LabelID must hold a Guid. An empty table runs no UPDATE at
                        ' all. No transaction is used, so rows updated before a failure stay
                        ' marked.
                        scWorking.Parameters("@LabelID").Value = drRow("LabelID")
                        scWorking.ExecuteNonQuery()
                    Next
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspLabel.Update: Error updating record in table ""pLabel"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
