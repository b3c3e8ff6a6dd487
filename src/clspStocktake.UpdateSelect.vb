Imports System.Data.SqlClient

Partial Friend NotInheritable Class clspStocktake

#Region "Update Methods"

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal guidStocktakeID As System.Guid, _
                            ByVal strStocktakeLocation As String, _
                            ByVal strStocktakeProductNumber As String, _
                            ByVal strStocktakeSerialNumber As String, _
                            ByVal intStocktakeQuantity As Integer, _
                            ByVal dtStocktakeCreatedDate As Date, _
                            ByVal dtStocktakeModifiedDate As Date, _
                            ByVal guidUserID As System.Guid, _
                            ByVal guidStocktakeGroupID As System.Guid?, _
                            ByVal blnStocktakeIsActive As Boolean?)


        Try

            ' Every column except the key is overwritten, including StocktakeCreatedDate, so
            ' callers must pass the stored created date to keep it. An ID that matches no row
            ' updates nothing and raises no error, since the affected-row count is ignored.
            Dim strSQL As String = "" & _
                "UPDATE [pStocktake] SET " & _
                "[StocktakeLocation] = @StocktakeLocation, " & _
                "[StocktakeProductNumber] = @StocktakeProductNumber, " & _
                "[StocktakeSerialNumber] = @StocktakeSerialNumber, " & _
                "[StocktakeQuantity] = @StocktakeQuantity, " & _
                "[StocktakeCreatedDate] = @StocktakeCreatedDate, " & _
                "[StocktakeModifiedDate] = @StocktakeModifiedDate, " & _
                "[UserID] = @UserID, " & _
                "[StocktakeGroupID] = @StocktakeGroupID, " & _
                "[StocktakeIsActive] = @StocktakeIsActive " & _
                "WHERE [StocktakeID] = @StocktakeID"

            ' The connection is used as given: it must already be open, and it is neither opened
            ' nor closed here.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                cmdCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                cmdCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                cmdCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                cmdCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                cmdCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                cmdCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                cmdCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                cmdCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                ' A missing group ID is sent as DBNull so the column becomes NULL. The parameter
                ' is added on both branches because the statement always references it.
                If Not guidStocktakeGroupID.HasValue Then
                    cmdCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If
                ' Same rule for the active flag: no value means the column is set to NULL rather
                ' than False.
                If Not blnStocktakeIsActive.HasValue Then
                    cmdCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch threadEx As Threading.ThreadAbortException

            ' Rethrown as is, so a thread abort is not wrapped into ApplicationException like
            ' every other failure.
            Throw

        Catch ex As Exception

            ' Other errors are wrapped with the method and table name; the original exception
            ' stays available as InnerException.
            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal guidStocktakeID As System.Guid, _
                            ByVal ParamArray aspParams As SqlParameter())

        Dim lstColumnValues As New System.Collections.Generic.List(Of String)

        Try

            For Each spCurParam As SqlParameter In aspParams

                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If

                ' The SET list is built from the parameter names, so each name must be "@" plus
                ' the exact column name. For example, "@StocktakeQuantity" becomes
                ' "[StocktakeQuantity] = @StocktakeQuantity". With no parameters the SET list is
                ' empty and the statement fails, reaching the caller as the ApplicationException
                ' below.
                lstColumnValues.Add("[" & spCurParam.ParameterName.TrimStart("@"c) & "] = " & spCurParam.ParameterName)

            Next

            Dim strSQL As String = "" & _
                "UPDATE [pStocktake] SET " & _
                String.Join(", ", lstColumnValues.ToArray) & _
                " WHERE [StocktakeID] = @StocktakeID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                cmdCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                ' These SqlParameter objects join this command's collection. An instance already
                ' held by another collection raises ArgumentException, so build fresh instances
                ' for each call.
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal guidStocktakeID As System.Guid, _
                            ByVal strStocktakeLocation As String, _
                            ByVal strStocktakeProductNumber As String, _
                            ByVal strStocktakeSerialNumber As String, _
                            ByVal intStocktakeQuantity As Integer, _
                            ByVal dtStocktakeCreatedDate As Date, _
                            ByVal dtStocktakeModifiedDate As Date, _
                            ByVal guidUserID As System.Guid, _
                            ByVal guidStocktakeGroupID As System.Guid?, _
                            ByVal blnStocktakeIsActive As Boolean?)


        Try

            Dim strSQL As String = "" & _
                "UPDATE [pStocktake] SET " & _
                "[StocktakeLocation] = @StocktakeLocation, " & _
                "[StocktakeProductNumber] = @StocktakeProductNumber, " & _
                "[StocktakeSerialNumber] = @StocktakeSerialNumber, " & _
                "[StocktakeQuantity] = @StocktakeQuantity, " & _
                "[StocktakeCreatedDate] = @StocktakeCreatedDate, " & _
                "[StocktakeModifiedDate] = @StocktakeModifiedDate, " & _
                "[UserID] = @UserID, " & _
                "[StocktakeGroupID] = @StocktakeGroupID, " & _
                "[StocktakeIsActive] = @StocktakeIsActive " & _
                "WHERE [StocktakeID] = @StocktakeID"

            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or SqlClient refuses to run it. Commit, rollback and closing the
            ' connection stay with the caller.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                cmdCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                cmdCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                cmdCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                cmdCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                cmdCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                cmdCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                cmdCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                If Not guidStocktakeGroupID.HasValue Then
                    cmdCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If
                If Not blnStocktakeIsActive.HasValue Then
                    cmdCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal guidStocktakeID As System.Guid, _
                            ByVal ParamArray aspParams As SqlParameter())

        Dim lstColumnValues As New System.Collections.Generic.List(Of String)

        Try

            For Each spCurParam As SqlParameter In aspParams

                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If

                ' Same mapping as the non-transaction overload: the parameter name minus its
                ' leading "@" is taken as the column name.
                lstColumnValues.Add("[" & spCurParam.ParameterName.TrimStart("@"c) & "] = " & spCurParam.ParameterName)

            Next

            Dim strSQL As String = "" & _
                "UPDATE [pStocktake] SET " & _
                String.Join(", ", lstColumnValues.ToArray) & _
                " WHERE [StocktakeID] = @StocktakeID"

            ' The statement runs inside stTransaction, so the update is only permanent once the
            ' caller commits.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Without a filter this returns the first row of the whole table, in no guaranteed order, or
    ''' Nothing when the table is empty. All rows are fetched to get that one.
    ''' </summary>
    Friend Shared Function GetDataRow() As DataRow

        GetDataRow = Nothing

        Try

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake]"

            ' Reads open their own connection from g_strConnectionString, so they run outside any
            ' transaction passed to Update.
            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtbData As New DataTable("pStocktake")

                            adpAdapter.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then GetDataRow = dtbData.Rows(0)

                        End Using ' dtbData

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataRow: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow

        GetDataRow = Nothing

        Try

            Dim lstWhereClause As New List(Of String)

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake]"

            For Each spCurParam As SqlParameter In aspParams

                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If
                ' Filters are joined with AND and compared with =, and no parameters means no
                ' WHERE clause. A parameter holding DBNull matches no row, because = NULL is never
                ' true.
                lstWhereClause.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtbData As New DataTable("pStocktake")

                            adpAdapter.Fill(dtbData)

                            ' Only the first matching row is returned, in no guaranteed order;
                            ' further matches are dropped.
                            If dtbData.Rows.Count > 0 Then GetDataRow = dtbData.Rows(0)

                        End Using ' dtbData

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataRow: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As DataRow

        GetDataRowLike = Nothing

        Try

            Dim lstWhereClause As New List(Of String)

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake]"

            For Each spCurParam As SqlParameter In aspParams

                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If

                ' Only String values use LIKE, so the caller supplies the % or _ wildcards; a
                ' string without them behaves like an equality test. Values of other types still
                ' compare with =.
                If TypeOf spCurParam.Value Is String Then
                    lstWhereClause.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                End If

            Next

            If lstWhereClause.Count > 0 Then strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtbData As New DataTable("pStocktake")

                            adpAdapter.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then GetDataRowLike = dtbData.Rows(0)

                        End Using ' dtbData

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataRow: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataRow(ByVal guidStocktakeID As System.Guid) As DataRow

        GetDataRow = Nothing

        Try

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake] " & _
                "WHERE [StocktakeID] = @StocktakeID"

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    ' AddWithValue infers UniqueIdentifier from the Guid value.
                    cmdCommand.Parameters.AddWithValue("@StocktakeID", guidStocktakeID)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtbData As New DataTable("pStocktake")

                            adpAdapter.Fill(dtbData)

                            ' Nothing when no record has this ID.
                            If dtbData.Rows.Count > 0 Then GetDataRow = dtbData.Rows(0)

                        End Using ' dtbData

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataRow: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataTable Methods"

    Friend Shared Function GetDataTable() As DataTable

        Try

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake]"

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        ' The table is created before Fill, so an empty result returns an empty
                        ' table, never Nothing.
                        GetDataTable = New DataTable("pStocktake")
                        adpAdapter.Fill(GetDataTable)

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataTable: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy, which is only accepted after the column and
    ''' direction check below.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable

        Try

            Dim astrColumns() As String = {"StocktakeID", "StocktakeLocation", "StocktakeProductNumber", "StocktakeSerialNumber", _
                "StocktakeQuantity", "StocktakeCreatedDate", "StocktakeModifiedDate", "UserID", "StocktakeGroupID", "StocktakeIsActive"}

            ' strOrderBy is pasted into the ORDER BY text, so every comma-separated term is
            ' checked first. Each term must be a known column name, optionally in brackets and
            ' matched case-insensitively, followed by at most ASC or DESC. "StocktakeQuantity
            ' DESC, [StocktakeLocation]" passes; "StocktakeQuantity DESC NULLS" has three parts
            ' and fails.
            For Each strTerm As String In strOrderBy.Split(","c)
                Dim astrParts() As String = strTerm.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If astrParts.Length = 0 OrElse astrParts.Length > 2 OrElse _
                    Not astrColumns.Contains(astrParts(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse _
                    (astrParts.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(astrParts(1), StringComparer.OrdinalIgnoreCase)) Then
                    ' An empty sort string splits into one empty term and also ends up here. This
                    ' ArgumentException is raised inside the Try, so callers receive it wrapped in
                    ' the ApplicationException below.
                    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                End If
            Next

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake] " & _
                "ORDER BY " & strOrderBy

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        GetDataTableSort = New DataTable("pStocktake")
                        adpAdapter.Fill(GetDataTableSort)

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataTable: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Try

            Dim lstWhereClause As New List(Of String)

            Dim strSQL As String = "" & _
                "SELECT [StocktakeID], " & _
                "[StocktakeLocation], " & _
                "[StocktakeProductNumber], " & _
                "[StocktakeSerialNumber], " & _
                "[StocktakeQuantity], " & _
                "[StocktakeCreatedDate], " & _
                "[StocktakeModifiedDate], " & _
                "[UserID], " & _
                "[StocktakeGroupID], " & _
                "[StocktakeIsActive] " & _
                "FROM [pStocktake]"

            For Each spCurParam As SqlParameter In aspParams

                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If
                ' Same exact-match rule as GetDataRow: filters are ANDed, and no parameters
                ' returns every row.
                lstWhereClause.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)

                cnSQL.Open()

                Using cmdCommand As New SqlCommand(strSQL, cnSQL)

                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        GetDataTable = New DataTable("pStocktake")
                        ' An empty result gives an empty table; every matching row is kept.
                        adpAdapter.Fill(GetDataTable)

                    End Using ' adpAdapter

                End Using ' cmdCommand

                cnSQL.Close()

            End Using ' cnSQL

        Catch threadEx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clspStocktake.GetDataTable: Error retrieving data from table ""pStocktake"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
