Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Holds the shared, stateless data-access routines for the pUser table, whose columns are UserID,
''' UserName, UserPassword and UserIsActive. Each of insert, update, select and delete comes in up
''' to three forms: one that opens its own connection from g_strConnectionString, one that runs on a
''' SqlConnection the caller supplies, and one that also runs inside the caller's SqlTransaction.
''' Reads return a single DataRow, a DataTable or a DataSet, each with a table named "pUser". Every
''' Friend routine except GetID rethrows thread aborts unchanged and wraps every other failure in an
''' ApplicationException.
''' </summary>
Friend NotInheritable Class clspUser
#Region "************** INSERT **************"

#Region "Insert Nothing SqlConnection"
    ''' <summary>
    ''' Inserts one user under a newly generated key and returns that key, on a connection it opens
    ''' and closes itself. The key is made on the client with Guid.NewGuid before the statement
    ''' runs, so the caller learns the new UserID without a second query. The result is assigned
    ''' only after the Try block, so a key is handed back only for a row the server accepted.
    ''' </summary>
    Friend Shared Function Insert(ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean) As Guid
        Dim guidUserID As Guid
        Dim strSQL As String
        Try
            ' The four named placeholders are matched to the Parameters.Add calls below by name,
            ' not by position, so a renamed placeholder must be renamed in its Add call too; the
            ' values travel as parameters and never become part of the SQL text.
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            ' The key is fixed before any database work, so a failure later in the method never
            ' yields a key that was already handed out.
            guidUserID = Guid.NewGuid

            ' The Using block disposes the connection on every path, including when Open or
            ' ExecuteNonQuery throws, so no pooled connection is left open.
            Using cnNew As New SqlConnection(g_strConnectionString)
                cnNew.Open()
                Using scNew As New SqlCommand(strSQL, cnNew)
                    ' The key is bound with an explicit UniqueIdentifier type, so SqlClient sends
                    ' the Guid as is with no conversion.
                    scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    ' No size is given for VarChar, so SqlClient sizes the parameter from the
                    ' string's length. A Nothing string is not turned into DBNull; the parameter
                    ' then has no value, SqlClient reports it as not supplied, and the insert
                    ' fails and comes back wrapped.
                    scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    ' The Boolean maps directly to the Bit column: True is stored as 1 and False
                    ' as 0.
                    scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    ' The affected-row count is ignored. A row the server rejects, for example
                    ' under a key or other constraint the table enforces, raises a SqlException,
                    ' which the generic Catch wraps.
                    scNew.ExecuteNonQuery()
                End Using
                ' This explicit Close runs only on success; if an earlier line throws, it is
                ' skipped and the disposal at End Using closes the connection instead.
                cnNew.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than wrapped. The runtime raises
            ' ThreadAbortException again at the end of any handler anyway, and rethrowing it keeps
            ' its type intact for callers.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException whose message names the method and
            ' table, followed by the original message. The original exception is kept as
            ' InnerException, so SqlException details and the stack are not lost.
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
        ' Assigning to the function name sets the return value; control reaches here only when the
        ' Try block finished without throwing.
        Insert = guidUserID
    End Function
#End Region

#Region "Insert connection"
    ''' <summary>
    ''' Inserts one user under a key the caller supplies, on a connection of its own. Because the
    ''' key comes in, no Guid is generated and nothing is returned. Apart from that it follows the
    ''' same statement, parameter typing and error wrapping as the key-generating overload above.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            Using cnNew As New SqlConnection(g_strConnectionString)
                cnNew.Open()
                Using scNew As New SqlCommand(strSQL, cnNew)
                    ' The caller's Guid is written exactly as passed; this method does not check
                    ' whether that key is already in use.
                    scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    ' An insert the server rejects raises a SqlException that the Catch below
                    ' wraps, so success means the row was written.
                    scNew.ExecuteNonQuery()
                End Using
                ' Skipped on failure; the Using disposal still releases the connection.
                cnNew.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Uses the same message prefix as the key-generating Insert, so the message alone does
            ' not tell the overloads apart; the stack trace in InnerException does.
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Insert connection"
    ''' <summary>
    ''' Inserts under a newly generated key on the caller's connection instead of opening one.
    ''' ExecuteNonQuery needs scConnection to be open already, and this method neither opens nor
    ''' closes it, so the caller owns its lifetime. The command carries no transaction, so if the
    ''' connection has a pending transaction, SqlClient throws InvalidOperationException; the
    ''' transaction overloads below cover that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean) As Guid
        Dim guidUserID As Guid
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            ' Generated before the command is built, as in the connection-less overload, so the
            ' key returned always matches the row written.
            guidUserID = Guid.NewGuid
            ' Only the command is disposed at End Using; scConnection stays open and usable for
            ' the caller's next statement.
            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                ' If scConnection is closed, this throws InvalidOperationException, which reaches
                ' the caller as the InnerException of the wrapped error.
                scNew.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
        ' Assigned only after a successful insert, so the caller never receives a key for a row
        ' that was not written.
        Insert = guidUserID
    End Function
#End Region

#Region "Insert connection"
    ''' <summary>
    ''' Inserts under a caller-supplied key on the caller's already open connection; it returns
    ''' nothing, and the connection is left open. It pairs with the generating overload above in the
    ''' same way the two connection-less overloads pair.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            ' The command is tied to scConnection only, with no transaction, so the same
            ' pending-transaction rule applies as in the generating overload.
            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                ' Needs scConnection to be open; a closed connection makes this throw, and the
                ' error comes back wrapped.
                scNew.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Insert connection and transaction"
    ''' <summary>
    ''' Inserts under a generated key as part of the caller's transaction. stTransaction must have
    ''' been begun on scConnection, and the row becomes permanent only when the caller commits. If
    ''' the caller rolls back instead, the Guid returned here names a row that no longer exists, so
    ''' its meaning depends on what the caller does with the transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean) As Guid
        Dim guidUserID As Guid
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            ' The key is generated outside the transaction, so a rollback does not undo it; it is
            ' simply a Guid that was never stored.
            guidUserID = Guid.NewGuid
            ' Passing the transaction to the constructor sets Command.Transaction. On a connection
            ' with a pending transaction SqlClient requires this, and a transaction from another
            ' connection is refused.
            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                ' A failure here does not roll back the transaction by itself; the wrapped
                ' exception reaches the caller, who decides whether to commit or roll back.
                scNew.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
        ' Reached only when the insert ran without error inside the transaction; it does not mean
        ' the row has been committed.
        Insert = guidUserID
    End Function
#End Region

#Region "Insert connection and transaction"
    ''' <summary>
    ''' Inserts under a caller-supplied key inside the caller's transaction, so other statements in
    ''' the same transaction can use that UserID before the commit. Commit or rollback stays with
    ''' the caller, and nothing is returned.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            strSQL = "INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive]) VALUES (@UserID, @UserName, @UserPassword, @UserIsActive)"

            ' Both connection and transaction are bound to the command, so it runs in the caller's
            ' open transaction on the open connection.
            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scNew.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scNew.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scNew.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                scNew.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Insert: Error inserting record to table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region 'Insert

#Region "************** UPDATE **************"

#Region "Update Nothing SqlConnection"
    ''' <summary>
    ''' Overwrites all three non-key columns of the row whose UserID matches, on a connection it
    ''' opens itself. Every field is written each time, so the caller must pass the current values
    ''' of fields it does not mean to change. If no row has that UserID, the statement affects zero
    ''' rows and the method still returns normally, because the ExecuteNonQuery count is not
    ''' checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            ' The WHERE clause is the only thing that limits the change to the intended user;
            ' without it every row in the table would be overwritten.
            strSQL = "UPDATE [pUser] SET [UserName] = @UserName, [UserPassword] = @UserPassword, [UserIsActive] = @UserIsActive WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The key parameter is added first, but order does not matter: SqlClient binds
                    ' by name.
                    scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    scWorking.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    ' As in the inserts, a Nothing string leaves the parameter without a value and
                    ' the update fails rather than writing NULL.
                    scWorking.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    scWorking.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    ' Zero, one or more affected rows all count as success here; the count is
                    ' discarded.
                    scWorking.ExecuteNonQuery()
                End Using
                ' The explicit Close is skipped on failure; End Using still disposes the
                ' connection.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Uses the same wrapping as the inserts, with a prefix that names Update.
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Update Nothing SqlConnection"
    Friend Shared Sub Update(ByVal guidUserID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQLFields As New List(Of String)
        Dim strSQL As String
        Try
            ' Names are checked and the SET list is built in one pass, before any connection is
            ' opened, so a bad name costs no round trip.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A Nothing ParameterName makes StartsWith throw NullReferenceException, which the
                ' generic Catch wraps like any other failure.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the generic Catch wraps it again: the caller sees
                    ' this message as the InnerException of an ApplicationException prefixed
                    ' "clspUser.Update".
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' TrimStart removes only leading '@' characters, so "@UserName" gives
                    ' "[UserName] = @UserName". The column name is written into the SQL text as
                    ' is; only the value travels as a parameter.
                    strSQLFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' String.Join with ", " gives, for two parameters, "UPDATE [pUser] SET [UserName] =
            ' @UserName, [UserIsActive] = @UserIsActive WHERE [UserID] = @UserID". With no
            ' parameters, nothing stands between SET and WHERE, the server rejects the statement,
            ' and the call fails wrapped.
            strSQL = "UPDATE [pUser] SET " & String.Join(", ", strSQLFields.ToArray) & " WHERE [UserID] = @UserID"

            ' The connection opens only after the SQL text has been fully built and every name has
            ' passed the check.
            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The method adds @UserID itself, before the caller's parameters; the WHERE
                    ' clause depends on it, so the ParamArray should hold only the columns to
                    ' change.
                    scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    ' AddRange attaches the caller's own SqlParameter objects to this command
                    ' instead of copying them. ADO.NET allows a parameter to belong to only one
                    ' collection at a time, so passing the same instances to another call
                    ' afterwards can be refused as already contained by another
                    ' SqlParameterCollection.
                    scWorking.Parameters.AddRange(aspParams)
                    ' As in the full Update, a key that matches nothing updates zero rows and
                    ' still counts as success.
                    scWorking.ExecuteNonQuery()
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps name-check failures and server errors alike, so callers cannot tell the two
            ' apart by exception type alone.
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Update connection"
    ''' <summary>
    ''' Overwrites all three non-key columns on the caller's connection. The connection must already
    ''' be open, because ExecuteNonQuery does not open it, and it is left open afterwards. There is
    ''' no transaction on the command, so a connection with a pending transaction makes this throw.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            strSQL = "UPDATE [pUser] SET [UserName] = @UserName, [UserPassword] = @UserPassword, [UserIsActive] = @UserIsActive WHERE [UserID] = @UserID"

            ' Only the command is scoped to this method; the Using ends its life while
            ' scConnection continues for the caller.
            Using scWorking As SqlCommand = New SqlCommand(strSQL, scConnection)
                scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scWorking.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scWorking.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scWorking.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                ' The row count is not checked, so updating a UserID that does not exist is
                ' silent.
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Update connection"
    ''' <summary>
    ''' Updates only the columns named by the parameters, as in the connection-less overload, but on
    ''' the caller's open connection. The same naming rules, the empty-list failure and the
    ''' ownership of the parameter objects by this command apply unchanged.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQLFields As New List(Of String)
        Dim strSQL As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same name-to-column mapping: the leading '@' is stripped and the rest is
                    ' bracketed, so each parameter name must equal a pUser column name.
                    strSQLFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Built in the same shape as the connection-less overload: the caller's columns in the
            ' order given, then the key filter.
            strSQL = "UPDATE [pUser] SET " & String.Join(", ", strSQLFields.ToArray) & " WHERE [UserID] = @UserID"

            ' No transaction is bound, so this overload suits connections without a pending
            ' transaction.
            Using scWorking As New SqlCommand(strSQL, scConnection)
                scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                ' The caller's parameter instances now belong to this command's collection, with
                ' the same reuse limit noted above.
                scWorking.Parameters.AddRange(aspParams)
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Update connection and transaction"
    ''' <summary>
    ''' Overwrites all three non-key columns inside the caller's transaction on the caller's open
    ''' connection. The change is undone if the caller rolls back, and until the commit other
    ''' sessions see it only as their isolation level allows.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean)
        Dim strSQL As String
        Try
            strSQL = "UPDATE [pUser] SET [UserName] = @UserName, [UserPassword] = @UserPassword, [UserIsActive] = @UserIsActive WHERE [UserID] = @UserID"

            ' Binding stTransaction is what lets the command run on a connection that has a
            ' pending transaction; it must be the transaction begun on scConnection.
            Using scWorking As New SqlCommand(strSQL, scConnection, stTransaction)
                scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                scWorking.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                scWorking.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                scWorking.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                ' An error here leaves the transaction open and undecided; the wrapped exception
                ' reaches the caller, who owns commit and rollback.
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Update connection and transaction"
    ''' <summary>
    ''' Updates only the named columns inside the caller's transaction. It builds the same SET list
    ''' from parameter names as the other partial updates, binds the key itself, and leaves commit
    ''' or rollback to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQLFields As New List(Of String)
        Dim strSQL As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same mapping as the other partial updates; a parameter for a column pUser
                    ' does not have fails on the server, inside the transaction.
                    strSQLFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With an empty ParamArray the text has no assignments, so the command fails before
            ' anything is changed in the transaction.
            strSQL = "UPDATE [pUser] SET " & String.Join(", ", strSQLFields.ToArray) & " WHERE [UserID] = @UserID"

            ' The command is bound to the caller's connection and transaction; this method opens
            ' and closes nothing.
            Using scWorking As New SqlCommand(strSQL, scConnection, stTransaction)
                scWorking.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                ' The @UserID added just above plus the caller's parameters make up the full
                ' parameter set the text refers to.
                scWorking.Parameters.AddRange(aspParams)
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Update: Error updating record in table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region 'Update

#Region "************** SELECT **************"

    ' Accepts only column names, brackets, dots, commas and sort keywords in an ORDER BY clause
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing skips the pattern check and comes back unchanged; the empty string matches
        ' because of the * quantifier. Either way the caller appends "ORDER BY " with nothing
        ' after it, which the server rejects. Example: "[UserName] DESC, UserID" passes, while
        ' "UserName-1" is refused because '-' is outside the allowed set. \w also admits digits,
        ' underscores and letters from any alphabet.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^[\w\[\]\., ]*$") Then
            ' Every caller builds its SQL inside its Try block, so this exception reaches the
            ' caller wrapped in that method's own ApplicationException.
            Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    '**** SELECT DATAROW ****
#Region "GetDataRow Nothing SqlConnection"
    ''' <summary>
    ''' Returns the first row of an unfiltered read of the whole table, or Nothing when the table is
    ''' empty. There is no ORDER BY, and SQL does not define the order of such a result, so which
    ''' row is first can differ between calls. The whole table is fetched into memory before one row
    ''' is picked.
    ''' </summary>
    Friend Shared Function GetDataRow() As DataRow
        ' Preset so that the empty case ends with an explicit Nothing; the row is assigned only
        ' when Fill returned at least one row.
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            ' Selects the four columns by name instead of *, so the returned row has exactly these
            ' columns in this order, whatever else the table holds.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The adapter runs the command itself. Because the connection was opened
                    ' above, Fill leaves it open, and the explicit Close further down handles it.
                    Using daWorking As New SqlDataAdapter(scWorking)
                        ' The table is named "pUser" only for the caller's benefit, through the
                        ' row's Table property; the name plays no part in the query.
                        Using dtWorking As New DataTable("pUser")
                            ' Fill appends every row of the result to the new, empty table, so
                            ' after this call the table holds exactly the query's rows.
                            daWorking.Fill(dtWorking)
                            If dtWorking.Rows.Count > 0 Then
                                ' Only row 0 is kept; any further rows are discarded with the
                                ' table's scope.
                                GetDataRow = dtWorking.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Skipped on failure, as elsewhere; the connection's Using still disposes it.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures from Open, Fill or the connection string all arrive here and are wrapped
            ' with the GetDataRow prefix.
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Nothing SqlConnection"
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRow = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            ' The names are checked and the filters built before any connection is opened, so a
            ' misnamed parameter fails without touching the database.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the caller receives it wrapped inside the
                    ' GetDataRow ApplicationException.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim("@"c) strips '@' from both ends of the name, whereas the Update
                    ' overloads strip only the front; for ordinary names such as "@UserName" both
                    ' give "UserName".
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            ' The WHERE clause is added only when at least one filter exists, so an empty
            ' ParamArray selects every row instead of leaving WHERE with nothing after it.
            If strSQLFilters.Count > 0 Then
                ' Join is the Visual Basic runtime function; " AND " means every condition must
                ' hold for a row to match.
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The caller's parameter objects supply the values the WHERE text names, and
                    ' they join this command's collection, with the one-collection reuse limit
                    ' noted for the partial updates.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        Using dtWorking As New DataTable("pUser")
                            daWorking.Fill(dtWorking)
                            If dtWorking.Rows.Count > 0 Then
                                ' With several matches only the first is returned, and its
                                ' position is not defined without ORDER BY.
                                GetDataRow = dtWorking.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps name-check failures and database failures under the same GetDataRow prefix.
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Nothing SqlConnection"
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRowLike = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test looks at the runtime type of Value, not at the declared SqlDbType,
                    ' so a VarChar parameter holding Nothing falls to the = branch.
                    If TypeOf (spParam.Value) Is String Then
                        ' The wildcard characters % and _ in the value keep their LIKE meaning,
                        ' because the method does not escape them.
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Non-string values such as a Guid or a Boolean are compared for plain
                        ' equality, so they can be mixed with string patterns in one call.
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                ' All conditions, LIKE and = alike, are joined with AND, so every one must match.
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' Pattern values travel as parameters, so the pattern is applied by LIKE on
                    ' the server and never becomes part of the SQL text.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        Using dtWorking As New DataTable("pUser")
                            daWorking.Fill(dtWorking)
                            If dtWorking.Rows.Count > 0 Then
                                ' Only the first match is kept; with a broad pattern, which row
                                ' that is depends on the server's unordered result.
                                GetDataRowLike = dtWorking.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Nothing SqlConnection"
    ''' <summary>
    ''' Looks up one user by key on a connection it opens itself, and returns that row or Nothing
    ''' when no row has this UserID. Unlike the parameterless GetDataRow, the filter makes the
    ''' result predictable as long as each UserID appears once.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal guidUserID As Guid) As DataRow
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            ' The key filter is fixed text with one placeholder, so nothing from the caller enters
            ' the SQL text here.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' AddWithValue infers UniqueIdentifier from the Guid argument, which matches
                    ' the explicitly typed Add calls the write methods use.
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        Using dtWorking As New DataTable("pUser")
                            daWorking.Fill(dtWorking)
                            ' If the key matches nothing, the Rows.Count test fails and the preset
                            ' Nothing is returned.
                            If dtWorking.Rows.Count > 0 Then
                                GetDataRow = dtWorking.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection on the success path; the Using disposal covers the failure
                ' path.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataTable ****
#Region "GetDataTable Nothing SqlConnection"
    ''' <summary>
    ''' Returns every pUser row in a new DataTable named "pUser". An empty table, not Nothing, means
    ''' there are no rows. The caller owns the returned table, and rows come in whatever order the
    ''' server produces.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        ' The function name serves as the variable Fill writes into. It is created
                        ' before Fill, so a successful call always returns a table, even one with
                        ' no rows.
                        GetDataTable = New DataTable("pUser")
                        ' Fill appends to the table just created, so it contains exactly this
                        ' query's rows.
                        daWorking.Fill(GetDataTable)
                    End Using
                End Using
                ' Because the connection was open before Fill, Fill does not close it; this Close
                ' does that on the success path.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' If Fill throws, no table is returned: the method leaves through this wrapped
            ' exception.
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Nothing SqlConnection"
    ''' <summary>
    ''' Reads the whole table sorted by a caller-written ORDER BY expression. The expression goes
    ''' into the SQL text after CheckOrderBy has screened its characters; column names are not
    ''' checked against pUser, so a misspelled column fails on the server and comes back wrapped.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable
        Dim strSQL As String
        Try
            ' CheckOrderBy runs as the string is built inside the Try, so a refused expression
            ' reaches the caller wrapped like a database error.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTableSort = New DataTable("pUser")
                        ' Rows arrive in the requested order, and Fill appends them in that order,
                        ' so the table's row order follows the ORDER BY.
                        daWorking.Fill(GetDataTableSort)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Nothing SqlConnection"
    ''' <summary>
    ''' Returns every row matching all supplied equality filters as a DataTable named "pUser". The
    ''' filter rules are those of the filtered GetDataRow, but all matches are kept. With no
    ''' parameters, the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' "@UserIsActive" becomes "[UserIsActive] = @UserIsActive"; the name after '@'
                    ' must be an existing column or the server rejects the query.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                ' With no filters the text stays "SELECT ... FROM [pUser]", so an empty call is
                ' the same as the parameterless GetDataTable.
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The caller's parameters become this command's parameters and are bound by
                    ' the names the WHERE text uses.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTable = New DataTable("pUser")
                        ' A filter that matches nothing gives an empty table, not Nothing.
                        daWorking.Fill(GetDataTable)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Nothing SqlConnection"
    ''' <summary>
    ''' Applies the caller's equality filters and then the caller's sort. The order of building
    ''' matters: WHERE must come before ORDER BY, which is why the sort is appended only after the
    ''' optional filter block. A refused sort expression or a bad parameter name fails before the
    ''' connection opens.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same equality mapping as GetDataTable with filters.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' Appended after the WHERE block so the clauses keep the order SQL requires. With no
            ' filters this gives "... FROM [pUser] ORDER BY UserName", for example.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' Only the filter values are parameters; the sort expression is part of the
                    ' text and cannot be passed as a parameter.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTableSort = New DataTable("pUser")
                        daWorking.Fill(GetDataTableSort)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Nothing SqlConnection"
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Chosen per parameter by runtime value type, so one call can mix patterns and
                    ' exact matches.
                    If TypeOf (spParam.Value) Is String Then
                        ' The pattern is not escaped, so a literal % or _ in a name has to be
                        ' escaped by the caller in LIKE syntax.
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                ' Every clause must hold, so adding a parameter can only narrow the result.
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTableLike = New DataTable("pUser")
                        ' No match yields an empty table named "pUser".
                        daWorking.Fill(GetDataTableLike)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableLikeSort Nothing SqlConnection"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters of GetDataTableLike and then the caller's ORDER BY. The
    ''' sort expression is screened by CheckOrderBy and placed after the optional WHERE. Both the
    ''' filter names and the sort expression are checked before the connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string value selects LIKE, any other value selects =, exactly as in
                    ' GetDataTableLike.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' Same placement rule as the other sorted reads: after WHERE, never before it.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTableLikeSort = New DataTable("pUser")
                        ' Rows are appended in the server's sorted order, so the table keeps that
                        ' order.
                        daWorking.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Nothing SqlConnection"
    ''' <summary>
    ''' Returns, as a DataTable named "pUser", every row whose UserID equals the argument, or an
    ''' empty table when none does. It is useful where a caller wants a table-shaped result, such as
    ''' a binding source, for a single key.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The Guid argument's type makes AddWithValue bind it as UniqueIdentifier,
                    ' matching the column type used by the inserts.
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTable = New DataTable("pUser")
                        ' The table is returned whether it holds zero rows or one; callers check
                        ' Rows.Count instead of testing for Nothing.
                        daWorking.Fill(GetDataTable)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Nothing SqlConnection"
    ''' <summary>
    ''' Looks up rows by key with a caller-written sort appended. Since every returned row shares
    ''' the same UserID, the sort only matters for rows that have that key in common; CheckOrderBy
    ''' still screens the text and can refuse it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            ' The filter and the sort are fixed in one string: the key is a parameter, and the
            ' sort is the screened text.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataTableSort = New DataTable("pUser")
                        ' An empty result still yields an empty "pUser" table.
                        daWorking.Fill(GetDataTableSort)
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataSet ****
#Region "GetDataSet Nothing SqlConnection"
    ''' <summary>
    ''' Reads the whole table into a new DataSet. Passing "pUser" to Fill names the table it creates
    ''' inside the set, so callers read the result as ds.Tables("pUser"). Row order is whatever the
    ''' server produces.
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        ' A fresh DataSet on every call, so the table named "pUser" holds only
                        ' this query's rows.
                        GetDataSet = New DataSet
                        ' The second argument is the name of the table inside the DataSet that
                        ' Fill creates and fills.
                        daWorking.Fill(GetDataSet, "pUser")
                    End Using
                End Using
                ' Closes the connection that was opened explicitly; Fill leaves a connection it
                ' did not open itself as it found it.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Nothing SqlConnection"
    ''' <summary>
    ''' Reads the whole table into a DataSet whose "pUser" table follows the caller's sort. The same
    ''' CheckOrderBy rules as GetDataTableSort apply, including the wrapped failure for Nothing or
    ''' an empty expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet
        Dim strSQL As String
        Try
            ' The screening happens while the string is built inside the Try, so a refused
            ' expression never opens a connection.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetSort = New DataSet
                        ' The DataSet's "pUser" table receives the rows in sorted order.
                        daWorking.Fill(GetDataSetSort, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Nothing SqlConnection"
    ''' <summary>
    ''' Returns every row matching all equality filters, inside a DataSet table named "pUser". It
    ''' follows the same mapping from parameter name to column as the filtered GetDataTable, with
    ''' AND between the conditions and no WHERE clause when the ParamArray is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' at both ends, so "@UserName" and "@UserName@" would both
                    ' become "UserName" here; the placeholder keeps the full name.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The parameters must carry the very names used in the WHERE text, which the
                    ' loop above ensures by building the text from those names.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSet = New DataSet
                        ' The returned DataSet is never Nothing after a successful call; no match
                        ' means an empty "pUser" table.
                        daWorking.Fill(GetDataSet, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Nothing SqlConnection"
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Equality only; the Like variants are the ones that switch to pattern
                    ' matching for strings.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' Appended after any WHERE clause; with an empty ParamArray the query sorts the whole
            ' table.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetSort = New DataSet
                        ' Rows keep the requested order inside the set's "pUser" table.
                        daWorking.Fill(GetDataSetSort, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Nothing SqlConnection"
    ''' <summary>
    ''' Returns all rows matching the filters inside a DataSet table named "pUser", with LIKE for
    ''' string-valued parameters and = for the others. The caller's values decide which comparisons
    ''' become patterns, one parameter at a time.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A DBNull value is not a String, so it takes the = branch.
                    If TypeOf (spParam.Value) Is String Then
                        ' Wildcards come only from the value itself, so a string value with no %
                        ' or _ asks for an exact-looking match through LIKE.
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetLike = New DataSet
                        ' An empty match still leaves a DataSet with its "pUser" table for the
                        ' caller to inspect.
                        daWorking.Fill(GetDataSetLike, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetLikeSort Nothing SqlConnection"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters, then the caller's screened sort, into a DataSet. It
    ''' combines the rules of GetDataSetLike and GetDataSetSort; a failure from either the name
    ''' check or CheckOrderBy is wrapped before any connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same per-parameter choice between LIKE and = as in the other Like routines.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort follows the optional WHERE, keeping the clauses in SQL order.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetLikeSort = New DataSet
                        ' The sorted rows fill the set's "pUser" table in order.
                        daWorking.Fill(GetDataSetLikeSort, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Nothing SqlConnection"
    ''' <summary>
    ''' Looks up rows by key, returned inside a DataSet table named "pUser". The set is returned
    ''' even when no row matches, so callers check the table's row count instead of testing for
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' Bound as UniqueIdentifier through type inference from the Guid argument.
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSet = New DataSet
                        ' The key filter means this table normally holds the single user asked
                        ' for.
                        daWorking.Fill(GetDataSet, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Nothing SqlConnection"
    ''' <summary>
    ''' Looks up rows by key into a DataSet with a caller-written sort; the sort only orders rows
    ''' that share the same UserID, and the expression must pass CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            ' The key stays a parameter, while the screened sort becomes part of the text.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetSort = New DataSet
                        ' Even an empty result is returned as a DataSet containing a table named
                        ' "pUser".
                        daWorking.Fill(GetDataSetSort, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT Record (use for Data Edit) ****
#Region "GetRecord Nothing SqlConnection"
    ''' <summary>
    ''' Fetches the row with the given UserID into a DataSet table named "pUser", with the same
    ''' query and result shape as GetDataSet(guid). An unknown key returns a set whose table is
    ''' empty, not Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' The key is bound with a type inferred from the Guid, so the comparison is
                    ' between uniqueidentifier values on the server.
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetRecord = New DataSet
                        ' Each call builds a fresh DataSet, so edits the caller makes to this copy
                        ' do not affect any other caller's data.
                        daWorking.Fill(GetRecord, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord Nothing SqlConnection"
    ''' <summary>
    ''' Fetches the rows matching every equality filter into a DataSet table named "pUser", with the
    ''' same query building as GetDataSet with filters. No parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each name becomes a bracketed column with the '@' trimmed from both ends.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' Hands the caller's parameter objects to this command, which keeps them for
                    ' the life of the command.
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetRecord = New DataSet
                        ' No match still gives an empty "pUser" table inside the returned set.
                        daWorking.Fill(GetRecord, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecordLike Nothing SqlConnection"
    ''' <summary>
    ''' Fetches into a DataSet the rows matching every filter, using LIKE for String values and =
    ''' for the rest, with the same rules as GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The runtime type of each value picks the operator, so mixing patterns and
                    ' exact values in one call is allowed.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetRecordLike = New DataSet
                        ' The set's "pUser" table holds every match, in no defined order.
                        daWorking.Fill(GetRecordLike, "pUser")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DATAROW ****
#Region "GetDataRow Connection"
    ''' <summary>
    ''' Returns the first row of the whole table, read on the caller's connection.
    ''' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again afterwards, while
    ''' an already open connection stays open, so this overload works either way. There is no
    ''' transaction on the command, so if the connection has a pending transaction, SqlClient
    ''' throws.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            ' The command uses the caller's connection; only the command, adapter and table are
            ' disposed here.
            Using scNew As New SqlCommand(strSQL, scConnection)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        ' Whether Fill opened the connection itself decides whether it closes it
                        ' again; an open connection passed by the caller is left open.
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' As in the connection-less overload, the first row is not defined
                            ' without ORDER BY.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection"
    ''' <summary>
    ''' Returns the first row matching every equality filter, read on the caller's connection. The
    ''' filter rules are those of the connection-less filtered GetDataRow. The connection may be
    ''' open or closed, because Fill restores its state.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRow = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same column naming from parameter names, with '@' trimmed from both ends.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                ' No filters means no WHERE clause, so an empty ParamArray reads the whole table.
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' The caller's parameter instances join this command's collection, with the
                ' one-collection reuse limit noted earlier.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' With no match, the preset Nothing is returned.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection"
    ''' <summary>
    ''' Returns the first row matching the LIKE-or-equality filters, on the caller's connection.
    ''' String values become LIKE patterns, and all other values are compared with =. The connection
    ''' state is restored by Fill.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRowLike = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Chosen by the value's runtime type, exactly as in the connection-less
                    ' GetDataRowLike.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' Pattern strings travel as parameters; only the column names come from the
                ' caller's parameter names.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Keeps only the first match; the rest are discarded.
                            GetDataRowLike = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection"
    ''' <summary>
    ''' Returns the row with the given UserID read on the caller's connection, or Nothing if no row
    ''' has that key. It leaves the connection in the state it found it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataRow
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' Type inference from the Guid binds the key as UniqueIdentifier.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Assigned only if the key matched; otherwise the preset Nothing
                            ' stands.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataTable ****
#Region "GetDataTable Connection"
    ''' <summary>
    ''' Returns the whole table as a DataTable named "pUser", read on the caller's connection, open
    ''' or closed. An empty table means no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using scNew As New SqlCommand(strSQL, scConnection)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    ' Fill opens a closed connection for this one query and closes it again, so
                    ' the caller's connection state is preserved.
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection"
    ''' <summary>
    ''' Reads the whole table sorted by a screened caller expression, on the caller's connection.
    ''' The sort text must pass CheckOrderBy, or the call fails wrapped before the command runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataTable
        Dim strSQL As String
        Try
            ' Screened while the string is built inside the Try, so a refused expression is
            ' wrapped like any other error.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    ' Rows are appended in the requested order.
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection"
    ''' <summary>
    ''' Returns every row matching all equality filters as a DataTable, on the caller's connection.
    ''' The filter rules are those of the connection-less filtered GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Maps "@Column" to "[Column] = @Column" for each parameter given.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' The parameters supply the values for exactly the placeholders the loop wrote
                ' into the WHERE text.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    ' No match yields an empty table, not Nothing.
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection"
    ''' <summary>
    ''' Applies equality filters and then the screened sort on the caller's connection. As
    ''' elsewhere, the sort is appended after the optional WHERE, and a bad name or sort fails
    ''' before anything runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Equality comparison only; pattern matching belongs to the Like variants.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' Placed after any WHERE clause, which SQL requires.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    ' The table receives the filtered rows in the requested order.
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection"
    ''' <summary>
    ''' Returns all rows matching the LIKE-or-equality filters as a DataTable, on the caller's
    ''' connection. String values decide which columns are matched as patterns.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Nothing and DBNull are not Strings, so those parameters use =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                ' The conditions are joined with AND, so a row must satisfy every pattern and
                ' every exact value.
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableLike = New DataTable("pUser")
                    ' An empty table when nothing matches.
                    daNew.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableLikeSort Connection"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters, then the screened sort, into a DataTable on the
    ''' caller's connection. Both the names and the sort text are checked before the command runs.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values pick LIKE, and everything else picks =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort is appended last, after any WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableLikeSort = New DataTable("pUser")
                    ' The sorted, filtered rows fill the table in order.
                    daNew.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection"
    ''' <summary>
    ''' Returns, as a DataTable, every row with the given UserID, read on the caller's connection;
    ''' an empty table when the key is unknown.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' The key is bound as UniqueIdentifier through type inference.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    ' Fill restores the connection to its earlier state once the read is done.
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection"
    ''' <summary>
    ''' Looks up rows by key with a screened sort on the caller's connection. The sort orders only
    ''' rows sharing that UserID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            ' The key stays a parameter, and only the checked sort text is concatenated.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    ' The table is returned even when empty.
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataSet ****
#Region "GetDataSet Connection"
    ''' <summary>
    ''' Reads the whole table into a new DataSet, whose table is named "pUser", on the caller's
    ''' connection. Fill opens and then closes the connection only if it arrived closed.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using scNew As New SqlCommand(strSQL, scConnection)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    ' Creates the "pUser" table inside the set and fills it in one call.
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Connection"
    ''' <summary>
    ''' Reads the whole table, sorted by a screened caller expression, into a DataSet on the
    ''' caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataSet
        Dim strSQL As String
        Try
            ' The sort text must consist only of the characters CheckOrderBy allows, or the call
            ' fails wrapped.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetSort = New DataSet
                    ' The set's "pUser" table holds the rows in sorted order.
                    daNew.Fill(GetDataSetSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection"
    ''' <summary>
    ''' Returns the rows matching all equality filters inside a DataSet table named "pUser", on the
    ''' caller's connection. No parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The same mapping from name to column as every other filtered read.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' The parameter objects now belong to this command, with the reuse limit noted for
                ' the partial updates.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    ' No match gives an empty "pUser" table inside the set.
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Connection"
    ''' <summary>
    ''' Applies equality filters and then the screened sort, into a DataSet on the caller's
    ''' connection; the clauses are appended in SQL's required order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Plain equality per parameter.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The ORDER BY goes after any WHERE clause.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetSort = New DataSet
                    ' Sorted rows fill the set's "pUser" table.
                    daNew.Fill(GetDataSetSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection"
    ''' <summary>
    ''' Returns the rows matching the LIKE-or-equality filters inside a DataSet table named "pUser",
    ''' on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The runtime type of each value selects LIKE for strings and = otherwise.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetLike = New DataSet
                    ' An empty match still returns the set with an empty "pUser" table.
                    daNew.Fill(GetDataSetLike, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetLikeSort Connection"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters and then the screened sort, into a DataSet on the
    ''' caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The operator is picked per parameter, as in the other Like routines.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort is appended after the optional WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetLikeSort = New DataSet
                    ' Rows arrive in sorted order in the set's "pUser" table.
                    daNew.Fill(GetDataSetLikeSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection"
    ''' <summary>
    ''' Looks up rows by key into a DataSet on the caller's connection; the set's "pUser" table is
    ''' empty if the key is unknown.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' Bound as UniqueIdentifier through type inference from the Guid.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Connection"
    ''' <summary>
    ''' Looks up rows by key with a screened sort, into a DataSet on the caller's connection; the
    ''' sort orders only rows sharing that UserID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            ' Only the checked sort text is concatenated; the key stays a parameter.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetSort = New DataSet
                    daNew.Fill(GetDataSetSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT Record (use for Data Edit) ****
#Region "GetRecord Connection"
    ''' <summary>
    ''' Fetches the row with the given key into a DataSet table named "pUser", on the caller's
    ''' connection, with the same query as GetDataSet with a key. It returns an empty table for an
    ''' unknown key.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' Type inference binds the key as UniqueIdentifier.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecord = New DataSet
                    ' A new DataSet each call, so the caller's edits stay in its own copy.
                    daNew.Fill(GetRecord, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord Connection"
    ''' <summary>
    ''' Fetches the rows matching every equality filter into a DataSet table named "pUser", on the
    ''' caller's connection.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each "@Column" becomes "[Column] = @Column", joined below with AND.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                ' The caller's parameters supply the WHERE values.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecord = New DataSet
                    daNew.Fill(GetRecord, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord Connection"
    ''' <summary>
    ''' Fetches the rows matching the LIKE-or-equality filters into a DataSet table named "pUser",
    ''' on the caller's connection.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values become LIKE patterns, and all other values use =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecordLike = New DataSet
                    ' No match leaves the set's "pUser" table empty.
                    daNew.Fill(GetRecordLike, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DATAROW ****
#Region "GetDataRow Connection and transaction"
    ''' <summary>
    ''' Returns the first row of the whole table, read inside the caller's transaction. The
    ''' connection must be open, since a transaction exists only on an open connection, and
    ''' stTransaction must belong to it. Without ORDER BY, which row is first is not defined.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            ' Binding the transaction lets the read run on a connection with a pending transaction
            ' and see the transaction's own uncommitted changes.
            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Only the first row is kept; the preset Nothing stands if the table
                            ' is empty.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection and transaction"
    ''' <summary>
    ''' Returns the first row matching all equality filters, read inside the caller's transaction,
    ''' with the filter rules of the other filtered GetDataRow overloads.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRow = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Builds "[Column] = @Column" from each parameter name.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            ' The command runs inside stTransaction, so it sees rows written earlier in the same
            ' transaction.
            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Nothing is returned when no row matches.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection and transaction"
    ''' <summary>
    ''' Returns the first row matching the LIKE-or-equality filters, read inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        GetDataRowLike = Nothing
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The value's runtime type chooses between LIKE and =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The parameters carry the patterns and exact values the WHERE text refers to.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Only the first match is returned.
                            GetDataRowLike = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow Connection and transaction"
    ''' <summary>
    ''' Returns the row with the given key, read inside the caller's transaction, so it can find a
    ''' row inserted earlier in the same transaction before the commit. It returns Nothing if no row
    ''' has that key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid) As DataRow
        GetDataRow = Nothing
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The key is bound as UniqueIdentifier through type inference.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    Using dtNew As New DataTable("pUser")
                        daNew.Fill(dtNew)
                        If dtNew.Rows.Count > 0 Then
                            ' Assigned only when the key matched.
                            GetDataRow = dtNew.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataRow: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataTable ****
#Region "GetDataTable Connection and transaction"
    ''' <summary>
    ''' Returns the whole table as a DataTable named "pUser", read inside the caller's transaction
    ''' on its open connection.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    ' Fill leaves the already open connection open, so the transaction can go on
                    ' after this call.
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection and transaction"
    ''' <summary>
    ''' Reads the whole table sorted by a screened caller expression, inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        Dim strSQL As String
        Try
            ' A refused sort expression is wrapped before the command is built.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    ' The rows fill the table in sorted order.
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection and transaction"
    ''' <summary>
    ''' Returns the rows matching all equality filters as a DataTable, read inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each name becomes a bracketed column with '@' trimmed from both ends.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter instances join this command's collection.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    ' No match gives an empty table.
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection and transaction"
    ''' <summary>
    ''' Applies equality filters and then the screened sort, inside the caller's transaction; the
    ''' clauses are appended in SQL order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Equality only per parameter.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort comes after any WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    ' Sorted, filtered rows fill the table.
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection and transaction"
    ''' <summary>
    ''' Returns the rows matching the LIKE-or-equality filters as a DataTable, inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values get LIKE, and all others get =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableLike = New DataTable("pUser")
                    ' An empty table when nothing matches.
                    daNew.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableLikeSort Connection and transaction"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters and then the screened sort, into a DataTable inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The operator is chosen per parameter by runtime type.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort is appended after the optional WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableLikeSort = New DataTable("pUser")
                    ' The table holds the matches in sorted order.
                    daNew.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable Connection and transaction"
    ''' <summary>
    ''' Returns every row with the given key as a DataTable, inside the caller's transaction; an
    ''' empty table for an unknown key.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Bound as UniqueIdentifier through type inference.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTable = New DataTable("pUser")
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Connection and transaction"
    ''' <summary>
    ''' Looks up rows by key with a screened sort, inside the caller's transaction; the sort orders
    ''' only rows sharing that UserID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid) As DataTable
        Dim strSQL As String
        Try
            ' Only the checked sort text is concatenated.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataTableSort = New DataTable("pUser")
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataTable: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT DataSet ****
#Region "GetDataSet Connection and transaction"
    ''' <summary>
    ''' Reads the whole table into a DataSet, whose table is named "pUser", inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    ' Creates and fills the "pUser" table of the new set.
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Connection and transaction"
    ''' <summary>
    ''' Reads the whole table, sorted by a screened caller expression, into a DataSet inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        Dim strSQL As String
        Try
            ' A refused expression fails wrapped before any command exists.
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetSort = New DataSet
                    daNew.Fill(GetDataSetSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection and transaction"
    ''' <summary>
    ''' Returns the rows matching all equality filters inside a DataSet table named "pUser", within
    ''' the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Maps each "@Column" parameter to "[Column] = @Column".
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    ' No match yields an empty "pUser" table.
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Connection and transaction"
    ''' <summary>
    ''' Applies equality filters and then the screened sort, into a DataSet inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Equality only per parameter.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' Appended after any WHERE clause.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetSort = New DataSet
                    daNew.Fill(GetDataSetSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection and transaction"
    ''' <summary>
    ''' Returns the rows matching the LIKE-or-equality filters inside a DataSet table named "pUser",
    ''' within the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The runtime type of each value chooses LIKE or =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetLike = New DataSet
                    ' An empty match leaves an empty "pUser" table in the set.
                    daNew.Fill(GetDataSetLike, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSetLikeSort Connection and transaction"
    ''' <summary>
    ''' Applies the LIKE-or-equality filters and then the screened sort, into a DataSet inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values give LIKE, and others give =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If
            ' The sort is appended after the optional WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSetLikeSort = New DataSet
                    daNew.Fill(GetDataSetLikeSort, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet Connection and transaction"
    ''' <summary>
    ''' Looks up rows by key into a DataSet inside the caller's transaction, so rows written earlier
    ''' in that transaction are visible.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Bound as UniqueIdentifier through type inference.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetDataSet = New DataSet
                    daNew.Fill(GetDataSet, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetDataSet: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

    '**** SELECT Record (use for Data Edit) ****
#Region "GetRecord Connection and transaction"
    ''' <summary>
    ''' Fetches the row with the given key into a DataSet table named "pUser", inside the caller's
    ''' transaction; an unknown key gives an empty table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid) As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser] WHERE [UserID] = @UserID"

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The key is bound as UniqueIdentifier from the Guid's type.
                scNew.Parameters.AddWithValue("@UserID", guidUserID)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecord = New DataSet
                    daNew.Fill(GetRecord, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord Connection and transaction"
    ''' <summary>
    ''' Fetches the rows matching every equality filter into a DataSet table named "pUser", inside
    ''' the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each name becomes a bracketed column, compared for equality.
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameters join this command's collection.
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecord = New DataSet
                    daNew.Fill(GetRecord, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord Connection and transaction"
    ''' <summary>
    ''' Fetches the rows matching the LIKE-or-equality filters into a DataSet table named "pUser",
    ''' inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Dim strSQLWhere As String
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values become patterns, and other values are compared with =.
                    If TypeOf (spParam.Value) Is String Then
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive] FROM [pUser]"
            If strSQLFilters.Count > 0 Then
                strSQLWhere = Join(strSQLFilters.ToArray, " AND ")
                strSQL &= " WHERE " & strSQLWhere
            End If

            Using scNew As New SqlCommand(strSQL, scConnection, stTransaction)
                scNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(scNew)
                    GetRecordLike = New DataSet
                    ' No match leaves the "pUser" table empty.
                    daNew.Fill(GetRecordLike, "pUser")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.GetRecord: Error retrieving data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region 'SELECT

#Region "************** DELETE **************"

#Region "Delete Nothing SqlConnection"
    ''' <summary>
    ''' Deletes the rows with the given UserID on a connection it opens itself. A key that matches
    ''' nothing deletes zero rows and still returns normally, because the affected-row count is not
    ''' checked. A constraint the database enforces can make the delete fail, and that failure comes
    ''' back wrapped.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidUserID As Guid)
        Dim strSQL As String
        Try
            ' The key filter is the only limit on the delete; without it every row of pUser would
            ' be removed.
            strSQL = "DELETE FROM [pUser] WHERE [UserID] = @UserID"

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    ' Type inference from the Guid binds the key as UniqueIdentifier.
                    scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                    ' Success means the statement ran, not that a row existed.
                    scWorking.ExecuteNonQuery()
                End Using
                ' Skipped on failure; the Using still disposes the connection.
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Delete: Error deleting data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Delete connection"
    ''' <summary>
    ''' Deletes by key on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it. The connection is left open, and a connection with a
    ''' pending transaction makes this throw, since no transaction is bound.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid)
        Dim strSQL As String
        Try
            strSQL = "DELETE FROM [pUser] WHERE [UserID] = @UserID"

            Using scWorking As SqlCommand = New SqlCommand(strSQL, scConnection)
                scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                ' Zero affected rows counts as success here.
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Delete: Error deleting data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Delete connection and transaction"
    ''' <summary>
    ''' Deletes by key inside the caller's transaction. The row disappears for good only when the
    ''' caller commits, and a rollback restores it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidUserID As Guid)
        Dim strSQL As String
        Try
            strSQL = "DELETE FROM [pUser] WHERE [UserID] = @UserID"

            Using scWorking As New SqlCommand(strSQL, scConnection, stTransaction)
                scWorking.Parameters.AddWithValue("@UserID", guidUserID)
                ' An error leaves the transaction undecided and reaches the caller wrapped.
                scWorking.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspUser.Delete: Error deleting data from table ""pUser"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region 'DELETE

    ' Retrieves the ID of provided login values
    ' Parameters:
    '       ByVal strName As String
    '       ByVal strPassword As String
    Friend Shared Function GetID(ByVal strName As String, ByVal strPassword As String) As Guid

        ' Dimension variables
        Dim strSQL As String = "SELECT UserID FROM pUser WHERE (UserName = @UserName) AND (UserPassword = @UserPassword)"
        ' Unlike every other routine here, GetID has no Catch: failures propagate as the original
        ' exception, not wrapped, and the Finally only makes sure the connection is disposed. The
        ' connection is created outside the Try, so a malformed connection string throws before
        ' the Finally is in place.
        Dim cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        Dim cmCommand As SqlCommand
        Dim drItems As SqlClient.SqlDataReader

        ' The Try covers opening the connection, running the query and reading, so the connection
        ' is disposed after a failure at any of those steps.
        Try
            ' Set parameters
            cmCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
            ' The command was created before the connection opened; SqlCommand needs an open
            ' connection only when ExecuteReader runs.
            cnConnection.Open()
            With cmCommand
                ' Name and password are compared by plain equality in SQL, so case sensitivity
                ' follows the columns' collation. A Nothing argument leaves the parameter without
                ' a value, and the query fails with SqlClient's not-supplied error.
                .Parameters.AddWithValue("@UserName", strName).Value = strName
                .Parameters.AddWithValue("@UserPassword", strPassword).Value = strPassword
            End With

            ' Run query
            drItems = cmCommand.ExecuteReader()

            ' Retrieve data
            While drItems.Read()
                ' Every matching row is read, and each overwrites the result, so if several rows
                ' match, the last one read wins. With no match, the loop body never runs and GetID
                ' is not assigned here. drItems(0) is the UserID column, converted from Object to
                ' Guid on assignment.
                GetID = drItems(0)
            End While

            ' Cleanup
            drItems.Close()
            ' The reader is closed before the connection on the success path; on an exception
            ' these lines are skipped and the Finally's Dispose closes the connection instead.
            cnConnection.Close()
        Finally
            If cnConnection IsNot Nothing Then
                ' Dispose also closes the connection if it is still open, so the connection is
                ' released even when Open or ExecuteReader has thrown.
                cnConnection.Dispose()
            End If
        End Try
    End Function

End Class
