Partial Friend NotInheritable Class clspPicking

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    ''' <returns>Returns PickingID of new record.</returns>
    Friend Overloads Shared Function Insert(ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid)) As System.Guid

        ' Every @name in this SQL needs a matching parameter added below. Names are matched, not
        ' positions.
        Dim strSQL As String
        ' Holds the key made in code just before the insert, so the caller gets it without reading
        ' the row back.
        Dim guidPickingID As System.Guid

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            'Create new record keys
            guidPickingID = System.Guid.NewGuid()

            Using cnERDTrack As New SqlClient.SqlConnection(g_strConnectionString)
                cnERDTrack.Open()
                Using cmdInsert As New SqlClient.SqlCommand(strSQL, cnERDTrack)
                    'Add parameters and set values
                    With cmdInsert
                        .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                        ' A Nothing string here is not turned into NULL. The parameter is then
                        ' left unsent and the insert fails, unlike the group ID below. The size of
                        ' each VarChar parameter is taken from its value.
                        .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                        .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                        .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                        .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                        ' SQL datetime cannot hold dates before 1753, so an unset Date
                        ' (Date.MinValue) makes the call fail. Times are rounded to about 3 ms, so
                        ' 10:15:30.001 is stored as 10:15:30.000.
                        .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                        .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                        .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                        ' A Nothing Value would leave @PickingGroupID unsent and the command would
                        ' fail, so a missing group is passed as DBNull and stored as NULL. A set
                        ' value is stored as that Guid.
                        If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                    End With

                    'Execute query
                    cmdInsert.ExecuteNonQuery()
                End Using
                ' Closes on the normal path. The Using block still closes the connection if an
                ' exception leaves early.
                cnERDTrack.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Kept ahead of the general Catch so a thread abort is passed on as is, not wrapped in
            ' an ApplicationException.
            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

        ' Reached only when the insert succeeded. Any failure throws first, so a key is never
        ' returned for a row that was not written.
        Return guidPickingID

    End Function

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    Friend Overloads Shared Sub Insert(ByVal guidPickingID As System.Guid, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid))

        ' Same as the overload above, except the caller supplies PickingID and nothing is
        ' returned.
        Dim strSQL As String

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            Using cnERDTrack As New SqlClient.SqlConnection(g_strConnectionString)
                cnERDTrack.Open()
                Using cmdInsert As New SqlClient.SqlCommand(strSQL, cnERDTrack)
                    'Add parameters and set values
                    With cmdInsert
                        .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                        .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                        .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                        .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                        .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                        .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                        .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                        .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                        ' Same NULL rule as the first overload: no group value means DBNull.
                        If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                    End With

                    'Execute query
                    cmdInsert.ExecuteNonQuery()
                End Using
                cnERDTrack.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    ''' <returns>Returns PickingID of new record.</returns>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid)) As System.Guid

        ' The caller owns scConnection. It must already be open, and this method neither opens nor
        ' closes it.
        Dim strSQL As String
        Dim guidPickingID As System.Guid

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            'Create new record keys
            guidPickingID = System.Guid.NewGuid()

            ' If the caller's connection has a pending local transaction, a command without that
            ' transaction fails. Use the overload that takes stTransaction then.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                'Add parameters and set values
                With cmdInsert
                    .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                    .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                    .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                    .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                    .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                    .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    ' No group value is written as NULL; see the first overload.
                    If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                End With

                'Execute query
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

        ' Returned only after ExecuteNonQuery succeeds.
        Return guidPickingID

    End Function

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal guidPickingID As System.Guid, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid))

        ' Caller supplies both the open connection and the key. The connection is left open
        ' afterwards.
        Dim strSQL As String

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                'Add parameters and set values
                With cmdInsert
                    .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                    .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                    .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                    .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                    .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                    .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                End With

                'Execute query
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">SQL transaction to perform insert under</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    ''' <returns>Returns PickingID of new record.</returns>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid)) As System.Guid

        ' The insert runs inside the caller's transaction. The row is kept or undone only when the
        ' caller commits or rolls back.
        Dim strSQL As String
        Dim guidPickingID As System.Guid

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            'Create new record keys
            guidPickingID = System.Guid.NewGuid()

            ' stTransaction must belong to scConnection, and scConnection must be open.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Add parameters and set values
                With cmdInsert
                    .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                    .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                    .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                    .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                    .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                    .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                End With

                'Execute query
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

        ' The key is returned before the caller commits, so it can still refer to a row that is
        ' later rolled back.
        Return guidPickingID

    End Function

    ''' <summary>
    ''' Inserts record into pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">SQL transaction to perform insert under</param>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidPickingID As System.Guid, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid))

        ' Same as the transaction overload above, but the caller supplies PickingID and nothing is
        ' returned.
        Dim strSQL As String

        Try

            strSQL = "INSERT INTO [pPicking] ([PickingID], [PickingOrderNumber], [PickingProductNumber], [PickingSerialNumber], [PickingQuantity], [PickingCreatedDate], [PickingModifiedDate], [UserID], [PickingGroupID]) VALUES (@PickingID, @PickingOrderNumber, @PickingProductNumber, @PickingSerialNumber, @PickingQuantity, @PickingCreatedDate, @PickingModifiedDate, @UserID, @PickingGroupID)"

            ' Runs under the caller's transaction. Nothing is committed or rolled back here.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Add parameters and set values
                With cmdInsert
                    .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                    .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                    .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                    .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                    .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                    .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                End With

                'Execute query
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Insert: Error inserting record to table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in pPicking.
    ''' </summary>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    Friend Overloads Shared Sub Update(ByVal guidPickingID As System.Guid, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid))

        ' Every column except PickingID is overwritten, including created date and user. Callers
        ' must pass the current values of fields they do not mean to change.
        Dim strSQL As String

        Try

            ' The affected-row count is not checked. A PickingID with no matching row updates
            ' nothing and raises no error.
            strSQL = "UPDATE [pPicking] SET [PickingOrderNumber] = @PickingOrderNumber, [PickingProductNumber] = @PickingProductNumber, [PickingSerialNumber] = @PickingSerialNumber, [PickingQuantity] = @PickingQuantity, [PickingCreatedDate] = @PickingCreatedDate, [PickingModifiedDate] = @PickingModifiedDate, [UserID] = @UserID, [PickingGroupID] = @PickingGroupID WHERE [PickingID] = @PickingID"

            Using cnERDTrack As New SqlClient.SqlConnection(g_strConnectionString)
                cnERDTrack.Open()
                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnERDTrack)
                    'Add parameters and set values
                    With cmdUpdate
                        .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                        .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                        .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                        .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                        .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                        .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                        .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                        .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                        ' No group value clears PickingGroupID to NULL.
                        If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                    End With

                    'Execute query
                    cmdUpdate.ExecuteNonQuery()
                End Using
                ' Normal-path close; Using covers the exception path.
                cnERDTrack.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Update: Error updating record in table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in pPicking.
    ''' </summary>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="aspParams">An array of sql parameters.</param>
    Friend Overloads Shared Sub Update(ByVal guidPickingID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Only the columns named by aspParams are changed. All other columns keep their stored
        ' values.
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            'Make sure the parameters start with "@"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Runs before any connection is opened, so a bad name fails without a round trip.
                ' This exception is caught below and wrapped again, giving "clspPicking.Update:
                ' Error updating record in table "pPicking": Parameter name missing leading '@'.
                ' ..."
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name after '@' becomes the column name in the SQL text, so it must match a
                ' pPicking column exactly. For example, "@PickingQuantity" gives
                ' "[PickingQuantity] = @PickingQuantity".
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the text becomes "UPDATE [pPicking] SET  WHERE ...". The server
            ' rejects that, so at least one parameter is required. Two parameters give "SET [A] =
            ' @A, [B] = @B".
            strSQL = "UPDATE [pPicking] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [PickingID] = @PickingID"

            Using cnERDTrack As New SqlClient.SqlConnection(g_strConnectionString)
                cnERDTrack.Open()
                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnERDTrack)
                    'Add parameters and set values
                    cmdUpdate.Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    ' @PickingID is added separately, so callers must not pass it in aspParams as
                    ' well. A SqlParameter can belong to only one parameter collection at a time,
                    ' so each call needs parameter objects not already attached to another
                    ' command.
                    cmdUpdate.Parameters.AddRange(aspParams)

                    'Execute query
                    cmdUpdate.ExecuteNonQuery()
                End Using
                ' Normal-path close; Using covers the exception path.
                cnERDTrack.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Update: Error updating record in table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="strPickingOrderNumber">Value for PickingOrderNumber</param>
    ''' <param name="strPickingProductNumber">Value for PickingProductNumber</param>
    ''' <param name="strPickingSerialNumber">Value for PickingSerialNumber</param>
    ''' <param name="intPickingQuantity">Value for PickingQuantity</param>
    ''' <param name="dtPickingCreatedDate">Value for PickingCreatedDate</param>
    ''' <param name="dtPickingModifiedDate">Value for PickingModifiedDate</param>
    ''' <param name="guidUserID">Value for UserID</param>
    ''' <param name="guidPickingGroupID">Value for PickingGroupID</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidPickingID As System.Guid, ByVal strPickingOrderNumber As String, ByVal strPickingProductNumber As String, ByVal strPickingSerialNumber As String, ByVal intPickingQuantity As Integer, ByVal dtPickingCreatedDate As Date, ByVal dtPickingModifiedDate As Date, ByVal guidUserID As System.Guid, ByVal guidPickingGroupID As Nullable(Of System.Guid))

        ' The caller's connection must be open and is left open. Every column except PickingID is
        ' overwritten.
        Dim strSQL As String

        Try

            strSQL = "UPDATE [pPicking] SET [PickingOrderNumber] = @PickingOrderNumber, [PickingProductNumber] = @PickingProductNumber, [PickingSerialNumber] = @PickingSerialNumber, [PickingQuantity] = @PickingQuantity, [PickingCreatedDate] = @PickingCreatedDate, [PickingModifiedDate] = @PickingModifiedDate, [UserID] = @UserID, [PickingGroupID] = @PickingGroupID WHERE [PickingID] = @PickingID"

            ' There is no transaction overload of Update. If scConnection has a pending local
            ' transaction, this command fails.
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)
                'Add parameters and set values
                With cmdUpdate
                    .Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                    .Parameters.Add("@PickingOrderNumber", SqlDbType.VarChar).Value = strPickingOrderNumber
                    .Parameters.Add("@PickingProductNumber", SqlDbType.VarChar).Value = strPickingProductNumber
                    .Parameters.Add("@PickingSerialNumber", SqlDbType.VarChar).Value = strPickingSerialNumber
                    .Parameters.Add("@PickingQuantity", SqlDbType.Int).Value = intPickingQuantity
                    .Parameters.Add("@PickingCreatedDate", SqlDbType.DateTime).Value = dtPickingCreatedDate
                    .Parameters.Add("@PickingModifiedDate", SqlDbType.DateTime).Value = dtPickingModifiedDate
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    ' No group value clears PickingGroupID to NULL.
                    If (guidPickingGroupID.HasValue = False) Then .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value Else .Parameters.Add("@PickingGroupID", SqlDbType.UniqueIdentifier).Value = guidPickingGroupID
                End With

                'Execute query
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Update: Error updating record in table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in pPicking.
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="guidPickingID">Value for PickingID</param>
    ''' <param name="aspParams">An array of sql parameters.</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidPickingID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Same as the ParamArray overload above, but on the caller's open connection, which is
        ' left open.
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            'Make sure the parameters start with "@"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Checked before the command is built. The failure is wrapped by the Catch below
                ' like any database error.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' At least one parameter is required; an empty list produces SQL the server rejects.
            strSQL = "UPDATE [pPicking] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [PickingID] = @PickingID"

            ' No transaction is attached. A pending local transaction on scConnection makes this
            ' command fail.
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)
                'Add parameters and set values
                cmdUpdate.Parameters.Add("@PickingID", SqlDbType.UniqueIdentifier).Value = guidPickingID
                ' Do not include @PickingID in aspParams; it is already added. Parameters already
                ' attached to another command's collection cannot be added here.
                cmdUpdate.Parameters.AddRange(aspParams)

                'Execute query
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            'Rethrow error to caller
            Throw New ApplicationException("clspPicking.Update: Error updating record in table ""pPicking"": " & ex.Message, ex)

        End Try

    End Sub

End Class
