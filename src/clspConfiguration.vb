''' <summary>
''' Shared data access for the pConfiguration table; it holds no state of its own. Members come in
''' three sets. The first opens and closes its own connection from g_strConnectionString. The second
''' runs on a connection the caller supplies and leaves it in the state it was in. The third also
''' enlists the command in the caller's transaction.
''' </summary>
Friend NotInheritable Class clspConfiguration

#Region "Insert Methods"

    ''' <summary>
    ''' Adds one row on a connection of its own. Because the connection is separate, the insert does
    ''' not take part in any transaction the caller holds and is committed when the statement
    ''' completes. Each argument is bound as NVarChar sized from its value. A Nothing argument
    ''' leaves that parameter without a value, and the server rejects the statement.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        ' Every step from building the SQL to closing the connection sits inside this Try, so a
        ' failure in Open, in parameter binding or in the statement itself reaches the caller the
        ' same way: as an ApplicationException under the Insert prefix.
        Try
            ' The column list and placeholders are fixed text, and only the three values travel as
            ' parameters. Each placeholder must match one of the Parameters.Add names below
            ' exactly, or the server reports an undeclared variable.
            Dim strSQL As String = "INSERT INTO [pConfiguration] ([ConfigurationKey], [ConfigurationValue], [ConfigurationDescription]) VALUES (@ConfigurationKey, @ConfigurationValue, @ConfigurationDescription)"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open must come before ExecuteNonQuery, which does not open a connection itself.
                ' If Open throws, for example because the server cannot be reached, the Using
                ' block still disposes the connection and the error is wrapped by the general
                ' handler below.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Parameters.Add returns the SqlParameter it created, so Value is assigned in
                    ' the same statement. SqlClient matches parameters to placeholders by name, so
                    ' the order of these three calls has no effect on which column receives which
                    ' value.
                    scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                    scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                    scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                    ' The row count returned by ExecuteNonQuery is discarded. If the table
                    ' enforces unique keys, inserting a key that already exists raises a
                    ' SqlException, which the general handler wraps with the Insert prefix.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close ends the session as soon as the insert succeeds. The Dispose at End Using
                ' also closes the connection, which covers the path where ExecuteNonQuery throws
                ' and this line is skipped.
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Catch clauses are tested in order, so this clause must stay above Catch ex As
            ' Exception. Throw with no argument rethrows the abort with its original stack trace,
            ' so it is not wrapped like other errors.
            Throw
        Catch ex As Exception
            ' The wrapper keeps the original exception as InnerException, so a caller can still
            ' reach the SqlException and its error Number. The message is the method prefix
            ' followed by ex.Message, so the server's own text appears after "Error inserting
            ' record to table "pConfiguration": ".
            Throw New ApplicationException("clspConfiguration.Insert: Error inserting record to table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts on the caller's connection. The connection must already be open, because
    ''' ExecuteNonQuery does not open it. If a transaction is active on that connection, SqlClient
    ''' refuses a command that is not enlisted in it; use the overload that takes the transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        Try
            Dim strSQL As String = "INSERT INTO [pConfiguration] ([ConfigurationKey], [ConfigurationValue], [ConfigurationDescription]) VALUES (@ConfigurationKey, @ConfigurationValue, @ConfigurationDescription)"
            ' The command borrows scConnection but does not own it. Disposing scCommand at End
            ' Using leaves the connection in the state the caller gave, open and ready for the
            ' caller's next statement.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                ' If scConnection is closed or Nothing, ExecuteNonQuery throws
                ' InvalidOperationException before anything reaches the server. That error is
                ' wrapped with the Insert prefix, so only the InnerException shows that the cause
                ' was the connection state rather than the data.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Rethrowing the abort here keeps it out of the general handler below, which would
            ' otherwise turn it into the InnerException of an ApplicationException.
            Throw
        Catch ex As Exception
            ' Whatever the cause, the connection is left as it was found. This method never closes
            ' it, even after a failure, so the caller decides what to do with it next.
            Throw New ApplicationException("clspConfiguration.Insert: Error inserting record to table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction. stTransaction must belong to scConnection. The new
    ''' row commits or rolls back with that transaction, under the caller's control.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        Try
            Dim strSQL As String = "INSERT INTO [pConfiguration] ([ConfigurationKey], [ConfigurationValue], [ConfigurationDescription]) VALUES (@ConfigurationKey, @ConfigurationValue, @ConfigurationDescription)"
            ' The three-argument constructor sets the command's Transaction property. A Nothing
            ' stTransaction is accepted here and leaves the command unenlisted, which then behaves
            ' like the connection-only overload and fails if the connection has an active
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                ' A failed insert is not rolled back here. The exception leaves stTransaction
                ' open, and the caller's handler chooses whether to roll back or to continue with
                ' later statements.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The caller catches this ApplicationException while still holding stTransaction, so
            ' its Rollback or Commit call comes after this method has fully returned.
            Throw New ApplicationException("clspConfiguration.Insert: Error inserting record to table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Overwrites both the value and the description of the row with strConfigurationKey, even if
    ''' only one of them changed. A missing key changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        ' This overload always writes both columns. Because all three arguments are typed String,
        ' it has no way to send NULL. The ParamArray overload below can do that with a parameter
        ' whose Value is DBNull.Value.
        Try
            ' The key appears only in WHERE, so this statement never renames a key.
            Dim strSQL As String = "UPDATE [pConfiguration] SET [ConfigurationValue] = @ConfigurationValue, [ConfigurationDescription] = @ConfigurationDescription WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' A new connection means this update commits on its own, under SQL Server's
                ' default autocommit mode. It does not wait for, or join, any transaction the
                ' caller holds elsewhere.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The key is bound first here, while the placeholder appears last in the SQL.
                    ' Binding is by name, so @ConfigurationKey in the WHERE clause still receives
                    ' this value whatever the order of the Add calls.
                    scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                    scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                    scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                    ' The number of changed rows is ignored, so the method gives no signal whether
                    ' the key existed. GetDataRow(strConfigurationKey) is the member that reports
                    ' whether a row is present.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures in Open as well as in the statement arrive here. A bad connection string is
            ' therefore also reported under the Update prefix, with the underlying exception kept
            ' as InnerException.
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal strConfigurationKey As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        ' The '@' check below throws inside this Try, so the general handler catches that
        ' ApplicationException and wraps it again. The caller sees the Update prefix followed by
        ' the "Parameter name missing" text, with the first exception as InnerException.
        Try
            ' Collects one "column = placeholder" entry per parameter. String.Join later combines
            ' the entries with ", " into the SET list, in the same order as the parameters.
            Dim aspList As New List(Of String)
            ' A call with no arguments after the key passes an empty array, not Nothing, so this
            ' loop simply does not run. A Nothing element inside the array fails when its
            ' ParameterName is read, and that failure is reported through the wrapping handler.
            For Each spParam In aspParams
                ' The same name serves as the column name and as the placeholder in the SQL, so it
                ' must start with '@'. The check runs before any SQL is built or a connection is
                ' opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes leading '@' characters only. The rest of the parameter name is
                ' used as the column name exactly as given, wrapped in brackets.
                aspList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' The key condition uses the fixed name @ConfigurationKey. A caller parameter with
            ' that same name would duplicate the one added below, and the command would fail.
            Dim strSQL As String = "UPDATE [pConfiguration] SET " & String.Join(", ", aspList.ToArray()) & " WHERE [ConfigurationKey] = @ConfigurationKey"
            ' With no parameters the SET list is empty, and the statement becomes "UPDATE
            ' [pConfiguration] SET  WHERE [ConfigurationKey] = @ConfigurationKey". The server
            ' refuses that text, but only after this connection has been opened.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The key is added before the caller's parameters and is always bound as
                    ' NVarChar.
                    scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                    ' AddRange attaches the caller's SqlParameter objects to this command. A
                    ' SqlParameter can belong to only one command's collection at a time, so each
                    ' call needs fresh parameter instances.
                    scCommand.Parameters.AddRange(aspParams)
                    ' The affected-row count is not checked, so a key with no row changes nothing
                    ' and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                ' On success the connection is closed here. If the server rejects the statement,
                ' the Using block's Dispose closes the connection instead.
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The builder accepts any name that starts with '@'. A parameter such as "@Colour",
            ' which names no column, passes every local check and fails on the server with an
            ' invalid column name error, which arrives inside this wrapper.
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same full update as above, on the caller's open connection, which stays open afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        Try
            Dim strSQL As String = "UPDATE [pConfiguration] SET [ConfigurationValue] = @ConfigurationValue, [ConfigurationDescription] = @ConfigurationDescription WHERE [ConfigurationKey] = @ConfigurationKey"
            ' The caller keeps ownership of scConnection. This method neither opens nor closes it,
            ' and End Using disposes only the command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                ' On a shared connection, several updates can reuse one session without
                ' reconnecting. With no transaction active, each statement still commits on its
                ' own under SQL Server's default autocommit mode.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column-by-parameter update on the caller's connection. It uses the same naming rule and
    ''' builds the same SQL as the own-connection version. The connection must already be open and
    ''' must have no active transaction, because this method neither opens it nor enlists the
    ''' command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim aspList As New List(Of String)
            ' Parameters are checked in array order, and the first bad name stops the loop. Later
            ' names are not checked, and nothing is sent over scConnection.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a parameter named "@ConfigurationDescription" adds
                ' "[ConfigurationDescription] = @ConfigurationDescription" to the SET list.
                aspList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Example: parameters "@ConfigurationValue" and "@ConfigurationDescription" give
            ' "UPDATE [pConfiguration] SET [ConfigurationValue] = @ConfigurationValue,
            ' [ConfigurationDescription] = @ConfigurationDescription WHERE [ConfigurationKey] =
            ' @ConfigurationKey".
            Dim strSQL As String = "UPDATE [pConfiguration] SET " & String.Join(", ", aspList.ToArray()) & " WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The key is bound as NVarChar. The caller's parameters keep whatever SqlDbType
                ' and Size they were given, so the SET values and the key may be sent with
                ' different types.
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                ' The caller's parameter objects become owned by this command's collection, so
                ' they cannot be passed to another call.
                scCommand.Parameters.AddRange(aspParams)
                ' Naming the same column twice, for example with two "@ConfigurationValue"
                ' parameters, puts a duplicate placeholder and a repeated SET column into one
                ' statement, and the server rejects it.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update inside the caller's transaction. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        Try
            Dim strSQL As String = "UPDATE [pConfiguration] SET [ConfigurationValue] = @ConfigurationValue, [ConfigurationDescription] = @ConfigurationDescription WHERE [ConfigurationKey] = @ConfigurationKey"
            ' Enlisting the command in stTransaction lets this update change rows that the same
            ' transaction has already touched, without waiting on its own locks.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.NVarChar).Value = strConfigurationValue
                scCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.NVarChar).Value = strConfigurationDescription
                ' Until stTransaction commits, the new values are visible through this connection.
                ' Other sessions either wait or see the old values, depending on their isolation
                ' settings.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' After this wrapper is thrown, the transaction may still be open. Whether it can
            ' continue or must be rolled back depends on the server error, which is kept as
            ' InnerException.
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column-by-parameter update inside the caller's transaction. stTransaction must belong to
    ''' scConnection, and the change commits or rolls back with it. An empty parameter list produces
    ''' an empty SET list, which the server rejects.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim aspList As New List(Of String)
            ' The loop only builds text. A rejected name therefore throws before anything is sent,
            ' and stTransaction is left exactly as it was.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The placeholder keeps the caller's exact parameter name, so the parameter
                ' attached by AddRange below matches it by that same name.
                aspList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The SET entries follow the order of the parameters; the key condition is always
            ' last.
            Dim strSQL As String = "UPDATE [pConfiguration] SET " & String.Join(", ", aspList.ToArray()) & " WHERE [ConfigurationKey] = @ConfigurationKey"
            ' Passing a Nothing stTransaction gives an unenlisted command. Such a command runs
            ' only if the connection has no active transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The key parameter is added at position 0 and the caller's parameters follow.
                ' Position has no effect on binding, which is by name.
                scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.NVarChar).Value = strConfigurationKey
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.Update: Error updating record in table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "DataRow (not Overloaded)"

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The query has
    ''' no ORDER BY, so which row comes first is not fixed.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow() As DataRow
        ' drRecord starts as Nothing and is replaced only when at least one row comes back. An
        ' empty table therefore returns Nothing instead of raising an error.
        Dim drRecord As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Fill would open and close the connection by itself, but opening it first keeps
                ' it under this method's control for the whole Using block. Fill then leaves it
                ' open.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The adapter uses scCommand as its SelectCommand. Fill runs that command and
                    ' builds the DataTable's columns from the schema of the result set.
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New DataTable("pConfiguration")
                            ' Fill runs the query and loads every row, but only the first one is
                            ' kept.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' The returned row stays attached to dtTable. Disposing a
                                ' DataTable does not remove its rows, so the caller can still read
                                ' drRecord's columns by name after the Using block has ended.
                                drRecord = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a missing table, reaches the caller wrapped. The Return below
            ' runs only after Fill has succeeded.
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        ' The caller reads the result by column name, for example drRecord("ConfigurationValue").
        ' A NULL column appears as DBNull.Value, not as Nothing.
        Return drRecord
    End Function


#End Region

#Region "DataRow (Overloaded)"

    ''' <summary>
    ''' Returns the first row that equals every parameter, joined with AND. The same '@' naming rule
    ''' applies as in the Update builders. With no parameters, the first row of the whole table is
    ''' returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            ' Example: a single "@ConfigurationValue" parameter adds "[ConfigurationValue] =
            ' @ConfigurationValue", so the first row whose value equals that parameter is
            ' returned.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, while the Update builders use
                ' TrimStart and remove leading '@' only.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join. Like the String.Join used by the
                ' Update builders, it keeps the entries in array order and places " AND " between
                ' them.
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The caller's SqlParameter objects become owned by this command's collection
                    ' and cannot be reused in a later call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New DataTable("pConfiguration")
                            ' Only the first row is kept. When the filter matches several rows,
                            ' one of them is returned, and the query does not fix which one.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRecord = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the value's runtime type, not on the parameter's
                ' SqlDbType. TypeOf Nothing Is String is False, so a parameter with no value is
                ' compared with =.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name. The text left over is used as
                    ' the column name.
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as an Integer or DBNull.Value, is compared with =.
                    ' A comparison with DBNull is never true under SQL Server's default ANSI_NULLS
                    ' setting, so that filter matches no row.
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' With no parameters, there is no WHERE clause and the first row of the whole
                ' table is returned.
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Wildcards come only from the values the caller supplies. A value without %,
                    ' _ or [ therefore acts as an exact match, but a literal "_" still matches any
                    ' single character, so "a_b" also finds "axb".
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New DataTable("pConfiguration")
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRecord = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are reported under the GetDataRow prefix, the same text the equality
            ' readers use. The InnerException carries the detail.
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    ''' <summary>
    ''' Returns the row with the given key, or Nothing if none exists. If the key occurs more than
    ''' once, any one of the matches may come back.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal strConfigurationKey As String) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            ' The key is compared with =. Case and accent sensitivity follow the column's
            ' collation, so under a case-insensitive collation "mode" finds "Mode".
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' AddWithValue infers NVarChar from the String argument. A Nothing key leaves
                    ' the parameter without a value, and the server rejects the query.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New DataTable("pConfiguration")
                            ' Fill loads every row with this key before the first one is chosen.
                            ' If keys are unique in the table, that is at most one row.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRecord = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        ' Nothing means that no row has this key. A row whose value is NULL still returns a
        ' DataRow, with DBNull.Value in that column.
        Return drRecord
    End Function


#End Region

#Region "DataTable (not Overloaded)"

    ''' <summary>
    ''' Returns every row. The DataTable is not in a Using block because ownership passes to the
    ''' caller.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable() As DataTable
        Try
            ' No filter or limit is applied, so the result grows with the table. Every row is
            ' copied into memory with all three columns.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        ' Fill creates the three columns from the result set and then adds one
                        ' DataRow per returned row. An empty table still comes back with its
                        ' columns defined.
                        sdaAdapter.Fill(dtTable)
                        ' Returning from inside the Using blocks disposes the adapter, the command
                        ' and the connection before the caller receives the table.
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' On failure no table is returned. The partly filled dtTable is dropped together with
            ' the exception.
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy. The sort text is checked and rebuilt by
    ''' NormalizeOrderBy before it is joined into the SQL.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As DataTable
        Try
            ' This runs inside the Try, so a rejected sort expression reaches the caller as
            ' ApplicationException carrying the GetDataTable message.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' The sort text is appended only after NormalizeOrderBy has rebuilt it, so it holds
            ' only bracketed column names and ASC or DESC. Example: "configurationkey desc" gives
            ' "... FROM [pConfiguration] ORDER BY [ConfigurationKey] DESC".
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        ' The rows are stored in the order the server sent them under ORDER BY.
                        ' The DataTable itself records no sort, so Rows(0) is simply the first row
                        ' received.
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix here reads GetDataTable even though the method is GetDataTableSort. The
            ' Sort and Like table readers that follow use the same prefix.
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataTable (Overloaded)"

    ''' <summary>
    ''' Returns all rows equal to every parameter, joined with AND. With no parameters, every row is
    ''' returned. Each parameter name must start with '@' and, without it, name a column.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            ' The builder accepts any name that starts with '@'. Only the server checks that the
            ' column exists, so a misspelled column fails during Fill, not in this loop.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter may carry its own SqlDbType. A parameter given a String value
                ' without an explicit type is sent as NVarChar.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Example: "@ConfigurationKey" and "@ConfigurationValue" give "WHERE
                ' [ConfigurationKey] = @ConfigurationKey AND [ConfigurationValue] =
                ' @ConfigurationValue".
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The WHERE text was built from these same parameter names, so every
                    ' placeholder in it has exactly one matching parameter here.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        ' The rows that meet every condition are loaded in whatever order the
                        ' server returns, because there is no ORDER BY. No match gives a table
                        ' with its columns and no rows.
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus sort. strOrderBy comes first because a ParamArray must be the last
    ''' parameter.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            ' The sort text is checked before the parameter names, so a bad sort expression is
            ' reported even when a parameter name is also wrong.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Example: strOrderBy "ConfigurationValue" with one "@ConfigurationKey" parameter
                ' gives "... WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY
                ' [ConfigurationValue]".
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE clause, so it is valid whether or not
            ' any filter was given.
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A bad sort text, a bad parameter name and a server error all arrive as an
            ' ApplicationException with this prefix. Only the InnerException tells them apart.
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all matching rows. String values use LIKE with caller-supplied wildcards; all other
    ''' values use =.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The decision is made per parameter, so one call can mix LIKE and = conditions.
                If TypeOf spParam.Value Is String Then
                    ' Example: "@ConfigurationDescription" with "%timeout%" adds
                    ' "[ConfigurationDescription] LIKE @ConfigurationDescription", which matches
                    ' any description that contains "timeout".
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A SqlString value or a Char array is not a System.String at runtime, so it
                    ' takes this branch and is compared with = even though it holds text.
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filter plus sort. A rejected sort expression raises ApplicationException before any
    ''' connection is opened.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            ' The sort text is rebuilt once here and later used unchanged in the SQL, so only the
            ' three known column names can appear after ORDER BY.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Example: "@ConfigurationKey" with "App.%" and sort "ConfigurationKey DESC" give
                ' "... WHERE [ConfigurationKey] LIKE @ConfigurationKey ORDER BY [ConfigurationKey]
                ' DESC".
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose key equals strConfigurationKey. The result is an empty table when the
    ''' key is absent.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal strConfigurationKey As String) As DataTable
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' AddWithValue takes the parameter type from the argument: a String becomes an
                    ' NVarChar parameter whose size follows the string's length.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        ' A key that is present once gives a one-row table, and an absent key
                        ' gives zero rows. The caller tells the two apart with Rows.Count.
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key filter plus a checked sort. Ordering only matters if the key occurs more than once.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal strConfigurationKey As String) As DataTable
        Try
            ' The rebuilt sort text is placed after the parameterised WHERE clause. The key value
            ' never becomes part of the SQL text; it travels only as a parameter.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' Example: sort "ConfigurationValue ASC" with key "A" runs "... WHERE
            ' [ConfigurationKey] = @ConfigurationKey ORDER BY [ConfigurationValue] ASC".
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (not Overloaded)"

    ''' <summary>
    ''' Returns every row in a new DataSet. Fill names the table "pConfiguration" inside the set, so
    ''' callers read it from Tables("pConfiguration").
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Each call creates a new DataSet, and Fill adds one table to it, so the
                        ' set holds exactly that table when it is returned.
                        Dim dsSet As New DataSet
                        ' The second argument is the source table name. With no table mappings on
                        ' the adapter, the DataTable that Fill creates takes that name.
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in a DataSet, sorted by the checked strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' Example: "ConfigurationDescription, ConfigurationKey desc" becomes "ORDER BY
            ' [ConfigurationDescription], [ConfigurationKey] DESC". Rows are sorted by description
            ' first, and rows with the same description are ordered by key, highest first.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        ' The table inside the set keeps the row order produced by the server's
                        ' ORDER BY.
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (Overloaded)"

    ''' <summary>
    ''' DataSet of the rows equal to every parameter, joined with AND. With no parameters, every row
    ''' is returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            ' An empty aspParams skips this loop and leaves the query unfiltered. A call to
            ' GetDataSet() with no arguments resolves to the parameterless overload above, because
            ' Visual Basic prefers an overload that does not need a ParamArray.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' The conditions are joined with AND, so each additional parameter can only narrow
                ' the result.
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus sort, returned as a DataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        ' A call such as GetDataSetSort("ConfigurationKey", "X") with two strings resolves to the
        ' key overload further down, because a String does not convert to SqlParameter. Filters
        ' for this overload must be SqlParameter objects.
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Example: one "@ConfigurationDescription" parameter with sort "ConfigurationKey"
                ' gives "... WHERE [ConfigurationDescription] = @ConfigurationDescription ORDER BY
                ' [ConfigurationKey]".
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' DataSet of the rows matching every parameter. String values use LIKE and other values use =.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the Value's runtime type is tested. A parameter declared as SqlDbType.Int
                ' but given the String "5" therefore gets LIKE.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        ' Fill loads every row that meets all the conditions into the table named
                        ' "pConfiguration" inside the new set.
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filter plus sort, returned as a DataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value of "%" matches every non-NULL value in that column, so the only
                ' rows it removes are those where the column is NULL.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' ORDER BY follows the WHERE clause. With no parameters, the query returns the whole
            ' table, sorted.
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' DataSet of the rows with the given key. The table inside is empty when the key is absent.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The Insert and Update members set SqlDbType.NVarChar explicitly, while this
                    ' line uses AddWithValue. Both send a String argument as NVarChar.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        ' When no row has the key, Fill still creates the "pConfiguration" table
                        ' with its three columns. After a successful call,
                        ' Tables("pConfiguration") is therefore present, possibly with no rows.
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key filter plus a checked sort, returned as a DataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal strConfigurationKey As String) As DataSet
        Try
            ' An empty or Nothing sort text is refused here, even though the key filter alone
            ' would be a valid query.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (not Overloaded)"

    ''' <summary>
    ''' Runs the same query as GetDataSet(strConfigurationKey); only the error message prefix
    ''' differs.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The DataSet returned here has the same single table and columns as the one
                    ' from GetDataSet(strConfigurationKey), so a caller can switch between the two
                    ' without other changes.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (Overloaded)"

    ''' <summary>
    ''' Runs the same query as GetDataSet with parameters, equality only, under the GetRecord error
    ''' prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This overload compares by equality only; it has no LIKE branch. A String value
                ' that contains "%" is therefore compared as literal text.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter returned as a DataSet, under the GetRecord error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@ConfigurationValue" with "[0-9]%" uses LIKE's character range, so it
                ' matches values that start with a digit.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsSet As New DataSet
                        sdaAdapter.Fill(dsSet, "pConfiguration")
                        Return dsSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataRow (not Overloaded)"

    ''' <summary>
    ''' First row of the whole table, read on the caller's connection. Fill opens a closed
    ''' connection and closes it again, and leaves an open one open. The connection stays the
    ''' caller's to dispose.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            ' If the caller's connection still has an open SqlDataReader, Fill fails unless the
            ' connection string enables multiple active result sets. That failure is wrapped like
            ' any other.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function


#End Region

#Region "DataRow (Overloaded)"

    ''' <summary>
    ''' First row equal to every parameter, read on the caller's connection. With no parameters,
    ''' there is no filter.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@ConfigurationKey" with the value "Theme" gives "... WHERE
                ' [ConfigurationKey] = @ConfigurationKey". This returns the same row as
                ' GetDataRow(scConnection, "Theme"), except that the caller sets the parameter's
                ' type.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    ''' <summary>
    ''' First row matching every parameter on the caller's connection. String values use LIKE.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' An empty String value produces a pattern with no wildcards, so it does not act
                ' as "match anything".
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    ''' <summary>
    ''' Row with the given key on the caller's connection, or Nothing if none exists.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' This overload has a single parameter whose placeholder is fixed in the SQL, so
                ' the '@' naming rule does not apply here.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function


#End Region

#Region "DataTable (not Overloaded)"

    ''' <summary>
    ''' Whole table on the caller's connection. If that connection has an active transaction, the
    ''' overloads that take the transaction are needed, because SqlClient refuses an unenlisted
    ''' command.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is created outside any Using block so that it survives the Return.
                    ' The command and the adapter are disposed; the caller's connection is not.
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table, checked sort, on the caller's connection. strOrderBy comes first, matching the
    ''' other Sort overloads.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataTable
        Try
            ' Checking the sort text needs no connection. A bad sort text therefore fails before
            ' scConnection is used, and its state stays unchanged.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataTable (Overloaded)"

    ''' <summary>
    ''' Equality filter on the caller's connection. The parameter objects become owned by this
    ''' command.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                ' Each condition has one parameter, in the same order, although only the names
                ' link them when the command runs.
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            ' The sort text is checked before the loop. A valid filter combined with an invalid
            ' sort therefore sends nothing over scConnection.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' Example: the sort "[pConfiguration].[ConfigurationKey] asc" has already been rebuilt
            ' as "[ConfigurationKey] ASC" by the time it is appended here.
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and = is made on each call from the values, so the same
                ' parameter name can give LIKE on one call and = on the next.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter plus checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' Example: "@ConfigurationKey" with "UI%" and sort "ConfigurationValue desc" give "...
            ' WHERE [ConfigurationKey] LIKE @ConfigurationKey ORDER BY [ConfigurationValue] DESC".
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Rows with the given key on the caller's connection. The result is an empty table when the
    ''' key is absent.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataTable
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The key is matched exactly, under the column's collation. A pattern search by
                ' key goes through GetDataTableLike with a String value instead.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key filter plus checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataTable
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' Sorting by ConfigurationKey changes nothing visible here, because every returned row
            ' has the same key. Only the value or description columns can order duplicate keys.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (not Overloaded)"

    ''' <summary>
    ''' Whole table as a DataSet on the caller's connection, with the table named "pConfiguration".
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new set is created on every call, so callers never see rows left over from
                    ' an earlier read.
                    Dim dsSet As New DataSet
                    ' The table is named "pConfiguration", as in the own-connection version. It is
                    ' the only table in the set, so Tables(0) and Tables("pConfiguration") return
                    ' the same table.
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table as a sorted DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataSet
        Try
            ' NormalizeOrderBy ignores white space around commas and words. " ConfigurationKey ,
            ' ConfigurationValue " is accepted and comes out as "[ConfigurationKey],
            ' [ConfigurationValue]".
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (Overloaded)"

    ''' <summary>
    ''' Equality filter as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The conditions are collected in parameter order, but because they are joined
                ' with AND, that order does not change which rows match.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus sort as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' The sort columns need not be among the filter columns. Any of the three selected
            ' columns may be used.
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A Char value takes the = branch, as distinct from a one-letter String; only a
                ' System.String value produces LIKE.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter plus sort as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            ' A rejected sort text throws before AddRange runs. The caller's SqlParameter objects
            ' then stay unattached and can still be passed to another call.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Rows with the given key as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Once Fill has returned, the DataSet no longer depends on scConnection. Closing
                ' or disposing the connection afterwards does not affect its rows.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key filter plus sort as a DataSet on the caller's connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataSet
        Try
            ' GetDataSet(scConnection, strConfigurationKey) returns the same rows without sorting.
            ' This overload adds only the checked ORDER BY.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (not Overloaded)"

    ''' <summary>
    ''' Same query as GetDataSet(scConnection, strConfigurationKey), under the GetRecord error
    ''' prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' As in the other key readers, the key is never concatenated into the SQL text; it
                ' is sent only as the value of @ConfigurationKey.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (Overloaded)"

    ''' <summary>
    ''' Equality filter as a DataSet on the caller's connection, under the GetRecord error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' If a parameter already belongs to another command's collection, AddRange throws
                ' ArgumentException. That error reaches the caller wrapped under the GetRecord
                ' prefix.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter as a DataSet on the caller's connection, under the GetRecord error
    ''' prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@ConfigurationDescription" with "%cache%" and "@ConfigurationKey" with
                ' the Integer 3 give "[ConfigurationDescription] LIKE @ConfigurationDescription
                ' AND [ConfigurationKey] = @ConfigurationKey".
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataRow (not Overloaded)"

    ''' <summary>
    ''' First row of the whole table, read inside the caller's transaction. That read sees changes
    ''' the transaction has not yet committed. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            ' stTransaction and scConnection must go together. A transaction begun on a different
            ' connection makes execution fail, and that failure is wrapped with the GetDataRow
            ' prefix.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function


#End Region

#Region "DataRow (Overloaded)"

    ''' <summary>
    ''' First row equal to every parameter, read inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The parameters are attached after the command has been enlisted. Binding and
                ' enlistment are independent of each other, so the order of these two steps has no
                ' effect.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    ''' <summary>
    ''' First row matching every parameter inside the caller's transaction. String values use LIKE.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: the value "%" on "@ConfigurationKey" returns the first row with any
                ' non-NULL key. Inside the transaction, that includes keys it has inserted but not
                ' yet committed.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function

    ''' <summary>
    ''' Row with the given key inside the caller's transaction, including a row inserted earlier in
    ''' that transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String) As DataRow
        Dim drRecord As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Reading through the transaction lets a caller insert a key and then check it
                ' before committing. A separate-connection GetDataRow(strConfigurationKey) might
                ' wait on that row or not see it, depending on isolation settings.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("pConfiguration")
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataRow: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
        Return drRecord
    End Function


#End Region

#Region "DataTable (not Overloaded)"

    ''' <summary>
    ''' Whole table read inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    ' Depending on the transaction's isolation level, rows read here may stay
                    ' locked until the transaction ends, as under REPEATABLE READ or SERIALIZABLE.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table, checked sort, inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        Try
            ' A rejected sort text throws before the command is created, so the failure leaves the
            ' transaction untouched.
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataTable (Overloaded)"

    ''' <summary>
    ''' Equality filter inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' AddRange supplies the values. None of them are written into strSQL, which holds
                ' only column names and placeholders.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus checked sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' Example: "@ConfigurationValue" with "1" and sort "ConfigurationKey" return every row
            ' whose value is "1", in key order, as seen inside the transaction.
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    ' All matching rows are returned here, whereas GetDataRowLike keeps only the
                    ' first.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter plus checked sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataTable
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' Example: with no parameters and sort "ConfigurationDescription DESC", the whole
            ' table is returned in descending description order. SQL Server sorts NULL as the
            ' lowest value, so NULL descriptions come last.
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Rows with the given key inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String) As DataTable
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    ' An empty table here means that no row with this key is visible to
                    ' stTransaction, neither a committed row nor one written earlier in the
                    ' transaction.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key filter plus checked sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String) As DataTable
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' Example: key "A" with sort "ConfigurationDescription" orders any rows that share the
            ' key "A" by description, within the transaction.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("pConfiguration")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataTable: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (not Overloaded)"

    ''' <summary>
    ''' Whole table as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    ' Once Fill has returned, the set is disconnected. A later rollback of
                    ' stTransaction does not change the rows already copied into it.
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table as a sorted DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            ' Example: sort "ConfigurationKey" gives "... FROM [pConfiguration] ORDER BY
            ' [ConfigurationKey]", read through the caller's transaction.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet (Overloaded)"

    ''' <summary>
    ''' Equality filter as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A name that differs from a column only in case, such as "@configurationkey",
                ' gives [configurationkey]. Whether that name resolves to the column depends on
                ' the database collation.
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus sort as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' The filter and the sort end up in one statement, so the server applies the filter
            ' first and then sorts the rows that remain.
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' No ESCAPE clause is added. To match a literal "%", a value can enclose it in
                ' brackets, as in "100[%]".
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter plus sort as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            strOrderBy = NormalizeOrderBy(strOrderBy)
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            ' Example: "@ConfigurationKey" with "Log%" and sort "ConfigurationKey" give "... WHERE
            ' [ConfigurationKey] LIKE @ConfigurationKey ORDER BY [ConfigurationKey]".
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Rows with the given key as a DataSet inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The read goes through stTransaction, so a key deleted earlier in the same
                ' uncommitted transaction no longer appears in the result.
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetDataSet: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (not Overloaded)"

    ''' <summary>
    ''' Same query as GetDataSet with a transaction and key, under the GetRecord error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String) As DataSet
        Try
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    ' The set's single table is named "pConfiguration" whether or not any rows
                    ' were found.
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Record (Overloaded)"

    ''' <summary>
    ''' Equality filter as a DataSet inside the caller's transaction, under the GetRecord error
    ''' prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    ' Fill returns the number of rows it added, and that number is ignored here.
                    ' Callers read the count from the table instead.
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filter as a DataSet inside the caller's transaction, under the GetRecord
    ''' error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As DataSet
        Try
            Dim aspList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a single "@ConfigurationValue" with "true" and no wildcard returns the
                ' rows whose value equals "true" under the column's collation, read within the
                ' transaction.
                If TypeOf spParam.Value Is String Then
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [pConfiguration]"
            If aspList.Count > 0 Then
                strSQL &= " WHERE " & Join(aspList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsSet As New DataSet
                    sdaAdapter.Fill(dsSet, "pConfiguration")
                    Return dsSet
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.GetRecord: Error retrieving data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Delete Methods"

    ''' <summary>
    ''' Removes every row with the given key, on a connection of its own, and commits at once. A
    ''' missing key deletes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strConfigurationKey As String)
        Try
            ' A single statement removes every row with the key, so any duplicates of that key
            ' disappear together.
            Dim strSQL As String = "DELETE FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The key is sent as a parameter value, so characters such as ' or % in a key
                    ' are matched literally by =.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    ' The count of deleted rows is discarded, so the caller cannot tell a call
                    ' that removed no rows from one that removed several.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures reach the caller wrapped under the Delete prefix. If other tables reference
            ' these rows through a foreign key, that constraint error is one such failure.
            Throw New ApplicationException("clspConfiguration.Delete: Error deleting data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes on the caller's connection. The connection must already be open for ExecuteNonQuery.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal strConfigurationKey As String)
        Try
            Dim strSQL As String = "DELETE FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                ' Under SQL Server's default autocommit mode, with no transaction on scConnection,
                ' the delete is permanent as soon as this statement completes.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.Delete: Error deleting data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes inside the caller's transaction. The rows stay visible to other sessions, subject to
    ''' locking, until that transaction commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String)
        Try
            Dim strSQL As String = "DELETE FROM [pConfiguration] WHERE [ConfigurationKey] = @ConfigurationKey"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                ' The rows come back only if the caller rolls back stTransaction. This method
                ' itself never commits or rolls back.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspConfiguration.Delete: Error deleting data from table ""pConfiguration"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Get Values"

    ''' <summary>
    ''' Returns the ConfigurationValue stored for strKey, or Nothing when no row has that key.
    ''' Unlike every other member, it has no Try block, so failures reach the caller as the original
    ''' exception rather than wrapped in ApplicationException.
    ''' </summary>
    Friend Shared Function GetValue(ByVal strKey As String) As String

        ' Reads the value column only; the key and description are not fetched.
        Dim strSQL As String = "SELECT ConfigurationValue FROM pConfiguration WHERE (ConfigurationKey = @ConfigurationKey)"
        ' The connection is opened inside a Using block, so it is released whether the function
        ' returns or throws.
        Using scConnection1 As New SqlClient.SqlConnection(mdlStartUp.g_strConnectionString)
            ' The command is built before Open is called. A SqlCommand needs an open connection
            ' only when it executes, which happens at ExecuteReader below.
            Dim lcmdReader As New SqlClient.SqlCommand(strSQL, scConnection1)
            scConnection1.Open()
            With lcmdReader
                .Parameters.AddWithValue("@ConfigurationKey", strKey).Value = strKey
            End With
            ' strNewValue starts as Nothing, so a missing key returns Nothing. A stored empty
            ' value returns an empty string instead, so callers can tell the two cases apart.
            Dim strNewValue As String = Nothing
            ' Every matching row is read, and each one overwrites strNewValue. If the key occurs
            ' more than once, the last row the server returns wins, and the query sets no order.
            Dim srdReader As SqlClient.SqlDataReader = lcmdReader.ExecuteReader()
            While srdReader.Read
                ' CStr on a NULL column value (DBNull) throws InvalidCastException. A row whose
                ' value is NULL therefore fails here instead of yielding Nothing.
                strNewValue = CStr(srdReader.Item(0))
            End While
            ' The reader is closed before the connection. If Read or CStr throws, the enclosing
            ' Using still disposes the connection.
            srdReader.Close()
            scConnection1.Close()
            ' The value is returned after both Close calls. End Using then disposes the
            ' connection, which is already closed.
            Return strNewValue
        End Using
    End Function

    ''' <summary>
    ''' Turns the caller's sort text into an ORDER BY list built only from the three pConfiguration
    ''' column names and the words ASC or DESC. Anything else raises ApplicationException, and the
    ''' message quotes the whole input. Example: "pConfiguration.configurationvalue desc,
    ''' [ConfigurationKey]" becomes "[ConfigurationValue] DESC, [ConfigurationKey]".
    ''' </summary>
    Private Shared Function NormalizeOrderBy(ByVal strOrderBy As String) As String
        ' These are the only column names an ORDER BY can contain. The spelling here is the
        ' spelling written into the SQL, so these names must match the table's columns.
        Dim astrColumns As String() = {"ConfigurationKey", "ConfigurationValue", "ConfigurationDescription"}
        ' Receives one rebuilt entry for each comma-separated item, in the order of the input.
        Dim astrOrder As New List(Of String)
        ' Nothing is treated as an empty string. That splits into one empty item, which fails the
        ' part count below, so every sort call needs at least one column. A trailing comma, as in
        ' "ConfigurationKey,", leaves an empty last item and fails the same way.
        For Each strItem As String In If(strOrderBy, String.Empty).Split(","c)
            ' Spaces and tabs separate the column from its direction. RemoveEmptyEntries makes a
            ' run of them count as one gap, so "ConfigurationKey    DESC" still gives exactly two
            ' parts.
            Dim astrParts As String() = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a column on its own and two parts are a column and a direction. A third
            ' word, as in "ConfigurationKey DESC X", is refused, and so is a blank item between
            ' commas.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' At most one table prefix is removed, bracketed or not, compared without regard to
            ' case. A longer qualifier such as "dbo.pConfiguration.ConfigurationKey" keeps its
            ' prefix and then fails the column lookup.
            For Each strPrefix As String In New String() {"[pConfiguration].", "pConfiguration."}
                ' OrdinalIgnoreCase compares characters without culture rules, so
                ' "PCONFIGURATION.ConfigurationKey" also loses its prefix.
                If strColumn.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strColumn.Substring(strPrefix.Length)
                    ' Exit For stops at the first prefix that matches.
                    ' "pConfiguration.pConfiguration.ConfigurationKey" therefore loses only one
                    ' prefix, and the rest then fails the column lookup.
                    Exit For
                End If
            Next
            ' Removes one pair of enclosing brackets, so "[pConfiguration].[ConfigurationKey]"
            ' ends up as "ConfigurationKey". The length test stops a lone "[" from being treated
            ' as a bracketed name; it then fails the lookup.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                ' Example: "[ConfigurationValue]" is 20 characters long, starts with "[" and ends
                ' with "]", so Substring(1, 18) gives "ConfigurationValue".
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The match ignores case, but the spelling from astrColumns is what goes into the SQL.
            ' For example, "configurationkey" is emitted as "[ConfigurationKey]".
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            ' Array.Find returns Nothing when no entry matches. That is how an unknown column such
            ' as "ConfigurationName" is detected.
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The result is built from the matched list entry, never from the caller's text. The
            ' ORDER BY clause therefore only ever holds the three known column names.
            Dim strEntry As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased with invariant rules, so "desc" and "Desc" both
                ' become "DESC". When no direction is given, none is written and the server sorts
                ' ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                ' Only these two words pass. "DESCENDING", or "ASC;" with a trailing semicolon, is
                ' refused with the same message.
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
                strEntry &= " " & strDirection
            End If
            astrOrder.Add(strEntry)
        Next
        ' Entries keep the caller's order and are joined with ", ". A column listed twice is
        ' passed through twice, as written.
        Return String.Join(", ", astrOrder.ToArray())
    End Function

#End Region


End Class
