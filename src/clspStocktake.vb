Partial Friend NotInheritable Class clspStocktake


#Region " Insert Methods "

    ''' <summary>
    ''' Insert a new pStocktake record, returns a Guid
    ''' </summary>
    ''' <param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param>
    ''' <param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param>
    ''' <param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param>
    ''' <param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param>
    ''' <param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param>
    ''' <param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param>
    ''' <param name="guidUserID">Parameter for UserID (Nullable:=False)</param>
    ''' <param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param>
    ''' <param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record</remarks>
    Friend Overloads Shared Function Insert(strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?) As Guid

        ' The column list and the VALUES placeholders must stay in the same order and match the
        ' parameter names added below. A placeholder with no added parameter makes the statement
        ' fail.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"

        ' The ID is generated here rather than by the database, so it can be returned without
        ' reading the row back. It is returned only if ExecuteNonQuery succeeds, because any
        ' failure throws before the assignment below.
        Dim guidStocktakeID As Guid = Guid.NewGuid

        Try

#If Not UDL_FILE_CONNECTION = 1 Then
            ' When UDL_FILE_CONNECTION is 1, this Using, the Open and the matching Close are left
            ' out of the build. scConnection must then name a connection declared outside this
            ' method, and that connection is neither opened nor closed here.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
#End If

                Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection)

                    scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                    ' VarChar is non-Unicode, so characters outside the database code page are not
                    ' stored as entered. The parameter size is taken from each value's length.
                    scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                    scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                    scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                    scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                    ' SQL Server DateTime rounds to steps of 1/300 second, so 10:15:30.002 is
                    ' stored as 10:15:30.003 and 10:15:30.001 as 10:15:30.000. A value below the
                    ' type's minimum, such as an unset Date, makes the statement fail.
                    scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                    scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                    scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                    ' Nothing is mapped to DBNull.Value because ADO.NET treats a parameter whose
                    ' Value is Nothing as not supplied, and the command fails. The string
                    ' parameters get no such mapping, which matches their Nullable:=False columns.
                    If guidStocktakeGroupID Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                    End If

                    If blnStocktakeIsActive Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' A Boolean True is stored as bit 1 and False as 0.
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                    End If

                    scCommand.ExecuteNonQuery()

                End Using

#If Not UDL_FILE_CONNECTION = 1 Then
                ' End Using disposes the connection, which also closes it. The connection is
                ' therefore released even when ExecuteNonQuery throws and this line is skipped.
                scConnection.Close()
            End Using
#End If

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped into an
            ' ApplicationException and keeps its type for the runtime and for callers.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, including SqlException and parameter conversion
            ' errors. Callers must read InnerException to see the SQL Server error number or the
            ' constraint that failed.
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

        Insert = guidStocktakeID

    End Function

    ''' <summary>
    ''' Insert a new pStocktake record Sub
    ''' </summary>
    ''' <param name="guidStocktakeID">Parameter for StocktakeID (Nullable:=False)</param>
    ''' <param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param><param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param><param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param><param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param><param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param><param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param><param name="guidUserID">Parameter for UserID (Nullable:=False)</param><param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param><param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record</remarks>
    Friend Overloads Shared Sub Insert(guidStocktakeID As Guid, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?)

        ' Same statement as the Function overload, but StocktakeID comes from the caller and
        ' nothing is returned.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"


        Try

#If Not UDL_FILE_CONNECTION = 1 Then
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
#End If

                Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection)

                    scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                    scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                    scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                    scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                    scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                    scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                    scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                    scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                    If guidStocktakeGroupID Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                    End If

                    If blnStocktakeIsActive Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                    End If

                    scCommand.ExecuteNonQuery()

                End Using

#If Not UDL_FILE_CONNECTION = 1 Then
                scConnection.Close()
            End Using
#End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Insert a new pStocktake record using an existing SQL Connection, returns a Guid
    ''' </summary>
    ''' <param name="scConnection">The SQL connection to use for the insert query</param>
    ''' <param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param>
    ''' <param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param>
    ''' <param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param>
    ''' <param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param>
    ''' <param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param>
    ''' <param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param>
    ''' <param name="guidUserID">Parameter for UserID (Nullable:=False)</param>
    ''' <param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param>
    ''' <param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record using an existing SQL Connection</remarks>
    Friend Overloads Shared Function Insert(scConnection As SqlClient.SqlConnection, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?) As Guid

        ' Uses the caller's connection as it is. It must already be open, and it is neither opened
        ' nor closed here, so the caller owns its lifetime. If that connection has a pending local
        ' transaction, this command carries none and ADO.NET refuses to run it; use the
        ' transaction overload instead.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"

        Dim guidStocktakeID As Guid = Guid.NewGuid

        Try

            Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection)

                scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                If guidStocktakeGroupID Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If

                If blnStocktakeIsActive Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

        Insert = guidStocktakeID

    End Function

    ''' <summary>
    ''' Insert a new pStocktake record using an existing SQL Connection Sub
    ''' </summary>
    ''' <param name="scConnection">The SQL connection to use for the insert query</param>
    ''' <param name="guidStocktakeID">Parameter for StocktakeID (Nullable:=False)</param><param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param><param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param><param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param><param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param><param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param><param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param><param name="guidUserID">Parameter for UserID (Nullable:=False)</param><param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param><param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record using an existing SQL Connection</remarks>
    Friend Overloads Shared Sub Insert(scConnection As SqlClient.SqlConnection, guidStocktakeID As Guid, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?)

        ' StocktakeID is supplied by the caller and the caller's open connection is used. Nothing
        ' is opened, closed or returned here.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"


        Try

            Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection)

                scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                If guidStocktakeGroupID Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If

                If blnStocktakeIsActive Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Insert a new pStocktake record using an existing SQL Connection, returns a Guid
    ''' </summary>
    ''' <param name="scConnection">The SQL connection to use for the insert query</param>
    ''' <param name="stTransaction">The SQL transaction in context of which to perform the insert query</param>
    ''' <param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param>
    ''' <param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param>
    ''' <param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param>
    ''' <param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param>
    ''' <param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param>
    ''' <param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param>
    ''' <param name="guidUserID">Parameter for UserID (Nullable:=False)</param>
    ''' <param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param>
    ''' <param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record using an existing SQL Connection and SQL Transaction</remarks>
    Friend Overloads Shared Function Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?) As Guid

        ' stTransaction must belong to scConnection and still be active. The row is written inside
        ' it, so a later rollback by the caller removes the row even though this method has
        ' already returned its ID.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"

        Dim guidStocktakeID As Guid = Guid.NewGuid

        Try

            ' The transaction must be passed to the command. On a connection with a pending local
            ' transaction, ADO.NET rejects commands that carry none.
            Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection, stTransaction)

                scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                If guidStocktakeGroupID Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If

                If blnStocktakeIsActive Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

        ' The ID is returned before the caller commits. The row it names survives only if
        ' stTransaction is committed.
        Insert = guidStocktakeID

    End Function

    ''' <summary>
    ''' Insert a new pStocktake record using an existing SQL Connection and SQL Transaction Sub
    ''' </summary>
    ''' <param name="scConnection">The SQL connection to use for the insert query</param>
    ''' <param name="stTransaction">The SQL transaction in context of which to perform the insert query</param>
    ''' <param name="guidStocktakeID">Parameter for StocktakeID (Nullable:=False)</param><param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param><param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param><param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param><param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param><param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param><param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param><param name="guidUserID">Parameter for UserID (Nullable:=False)</param><param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param><param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Inserts a new pStocktake record using an existing SQL Connection and SQL Transaction</remarks>
    Friend Overloads Shared Sub Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, guidStocktakeID As Guid, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?)

        ' StocktakeID is supplied by the caller, and the insert is kept or undone together with
        ' stTransaction. Nothing is returned.
        Const SQL_INSERT As String = "INSERT INTO [pStocktake] ([StocktakeID], [StocktakeLocation], [StocktakeProductNumber], [StocktakeSerialNumber], [StocktakeQuantity], [StocktakeCreatedDate], [StocktakeModifiedDate], [UserID], [StocktakeGroupID], [StocktakeIsActive]) VALUES (@StocktakeID, @StocktakeLocation, @StocktakeProductNumber, @StocktakeSerialNumber, @StocktakeQuantity, @StocktakeCreatedDate, @StocktakeModifiedDate, @UserID, @StocktakeGroupID, @StocktakeIsActive)"


        Try

            Using scCommand As New SqlClient.SqlCommand(SQL_INSERT, scConnection, stTransaction)

                scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                If guidStocktakeGroupID Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                End If

                If blnStocktakeIsActive Is Nothing Then
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Insert: Error inserting record to table ""pStocktake"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' Update an existing pStocktake record
    ''' </summary>
    ''' <param name="guidStocktakeID">Parameter for StocktakeID (Nullable:=False)</param>
    ''' <param name="strStocktakeLocation">Parameter for StocktakeLocation (Nullable:=False)</param>
    ''' <param name="strStocktakeProductNumber">Parameter for StocktakeProductNumber (Nullable:=False)</param>
    ''' <param name="strStocktakeSerialNumber">Parameter for StocktakeSerialNumber (Nullable:=False)</param>
    ''' <param name="intStocktakeQuantity">Parameter for StocktakeQuantity (Nullable:=False)</param>
    ''' <param name="dtStocktakeCreatedDate">Parameter for StocktakeCreatedDate (Nullable:=False)</param>
    ''' <param name="dtStocktakeModifiedDate">Parameter for StocktakeModifiedDate (Nullable:=False)</param>
    ''' <param name="guidUserID">Parameter for UserID (Nullable:=False)</param>
    ''' <param name="guidStocktakeGroupID">Parameter for StocktakeGroupID (Nullable:=True)</param>
    ''' <param name="blnStocktakeIsActive">Parameter for StocktakeIsActive (Nullable:=True)</param>
    ''' <remarks>Updates an existing pStocktake record</remarks>
    Friend Overloads Shared Sub Update(guidStocktakeID As Guid, strStocktakeLocation As String, strStocktakeProductNumber As String, strStocktakeSerialNumber As String, intStocktakeQuantity As Integer, dtStocktakeCreatedDate As Date, dtStocktakeModifiedDate As Date, guidUserID As Guid, guidStocktakeGroupID As Guid?, blnStocktakeIsActive As Boolean?)

        ' Every column except StocktakeID is overwritten, including StocktakeCreatedDate and
        ' UserID. Callers must pass the stored values for any fields they do not mean to change;
        ' the ParamArray overload sets only the columns it is given.
        Const SQL_UPDATE As String = "UPDATE [pStocktake] SET [StocktakeLocation] = @StocktakeLocation, [StocktakeProductNumber] = @StocktakeProductNumber, [StocktakeSerialNumber] = @StocktakeSerialNumber, [StocktakeQuantity] = @StocktakeQuantity, [StocktakeCreatedDate] = @StocktakeCreatedDate, [StocktakeModifiedDate] = @StocktakeModifiedDate, [UserID] = @UserID, [StocktakeGroupID] = @StocktakeGroupID, [StocktakeIsActive] = @StocktakeIsActive WHERE [StocktakeID] = @StocktakeID"

        Try

#If Not UDL_FILE_CONNECTION = 1 Then
            ' As in Insert, with UDL_FILE_CONNECTION set to 1 this block is left out and
            ' scConnection must come from outside this method.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
#End If

                Using scCommand As New SqlClient.SqlCommand(SQL_UPDATE, scConnection)

                    scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                    scCommand.Parameters.Add("@StocktakeLocation", SqlDbType.VarChar).Value = strStocktakeLocation
                    scCommand.Parameters.Add("@StocktakeProductNumber", SqlDbType.VarChar).Value = strStocktakeProductNumber
                    scCommand.Parameters.Add("@StocktakeSerialNumber", SqlDbType.VarChar).Value = strStocktakeSerialNumber
                    scCommand.Parameters.Add("@StocktakeQuantity", SqlDbType.Int).Value = intStocktakeQuantity
                    scCommand.Parameters.Add("@StocktakeCreatedDate", SqlDbType.DateTime).Value = dtStocktakeCreatedDate
                    scCommand.Parameters.Add("@StocktakeModifiedDate", SqlDbType.DateTime).Value = dtStocktakeModifiedDate
                    scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                    If guidStocktakeGroupID Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StocktakeGroupID", SqlDbType.UniqueIdentifier).Value = guidStocktakeGroupID
                    End If

                    If blnStocktakeIsActive Is Nothing Then
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StocktakeIsActive", SqlDbType.Bit).Value = blnStocktakeIsActive
                    End If

                    ' The row count is not checked, so an unknown StocktakeID updates nothing and
                    ' raises no error.
                    scCommand.ExecuteNonQuery()

                End Using

#If Not UDL_FILE_CONNECTION = 1 Then
                scConnection.Close()
            End Using
#End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update an existing pStocktake record using SQL parameters
    ''' </summary>
    ''' <param name="guidStocktakeID">Parameter for StocktakeID (Nullable:=False)</param>
    ''' <param name="aspParams">An array of System.Data.SqlClient.SqlParameter objects used in the SQL query that specify the details of the parameters of the query</param>
    ''' <remarks>Updates an existing pStocktake record</remarks>
    Friend Overloads Shared Sub Update(guidStocktakeID As Guid, ParamArray aspParams() As SqlClient.SqlParameter)

        Dim aList As New List(Of String)
        Dim strUpdateListForSQL As String
        Dim strSQL_UPDATE As String

        Try

            'for each SqlParameter passed in, make sure the name starts with "@" and then add the name (without "@" and with qualification) to the list for then SQL string
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so callers receive it wrapped in the
                    ' ApplicationException below with the "clspStocktake.Update" prefix. No
                    ' connection has been opened yet when it is thrown.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The text after the leading '@' is placed straight into the SQL as a column name,
                ' so it must match a pStocktake column exactly. The same name is then used to bind
                ' the value.
                aList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            'construct the string used in the main query from the list of parameters
            strUpdateListForSQL = String.Join(", ", aList.ToArray)
            ' Each parameter becomes one assignment, so "@StocktakeQuantity" yields
            ' "[StocktakeQuantity] = @StocktakeQuantity". With no parameters the SET list is empty
            ' and SQL Server rejects the statement, so at least one parameter is required. Columns
            ' that are not named keep their stored values.
            strSQL_UPDATE = "UPDATE [pStocktake] SET " & strUpdateListForSQL & " WHERE [StocktakeID] = @StocktakeID"


            ' This overload always opens its own connection from g_strConnectionString, whatever
            ' UDL_FILE_CONNECTION is set to.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL_UPDATE, scConnection)

                    ' @StocktakeID is always added here. A caller parameter with the same name
                    ' would be added a second time and would also appear in the SET list.
                    scCommand.Parameters.Add("@StocktakeID", SqlDbType.UniqueIdentifier).Value = guidStocktakeID
                    ' AddRange attaches the caller's SqlParameter objects to this command. ADO.NET
                    ' refuses a parameter object that already belongs to another command's
                    ' collection, so each call needs its own parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    ' The affected-row count is discarded. An ID that matches no row completes
                    ' without error and changes nothing.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clspStocktake.Update: Error updating record in table ""pStocktake"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
