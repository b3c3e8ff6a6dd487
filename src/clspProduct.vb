Imports System.Data.SqlClient

Partial Friend NotInheritable Class clspProduct

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	''' <returns>System.Guid: The Primary Key Value of the inserted row.</returns>
	Friend Overloads Shared Function Insert( _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			) _
			As System.Guid

		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		'Set the Primary Key before we send the code out.
		Dim guidProductID As System.Guid = System.Guid.NewGuid

		' The key is made here rather than by the server, so it can be returned without reading
		' the row back. If the insert fails, the exception leaves before the Return and no key
		' reaches the caller.
		Try
			' Each call opens and disposes its own connection, so this insert cannot join a
			' transaction the caller holds.
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmCommand As New SqlCommand(strSQL, cnConnection)
					With cmCommand
						.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
						' A Nothing string leaves the parameter without a value, so the command
						' fails instead of storing NULL. The same applies to every NVarChar
						' parameter here.
						.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
						.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
						.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
						.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
						.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
						.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
						' SQL Server datetime holds only dates from 1753 on and rounds the time to
						' about 1/300 of a second. DateTime.MinValue therefore fails, and the
						' stored value may differ slightly from the one passed.
						.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
						.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

						.ExecuteNonQuery()
					End With
				End Using

				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not reported as a data error.
			Throw
		Catch ex As Exception
			' Every other failure, SqlException included, arrives as ApplicationException with the
			' original kept as InnerException.
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

		Return guidProductID

	End Function

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Insert( _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		' The caller supplies the key. A ProductID that already exists breaks the primary key, and
		' the server error comes back wrapped.
		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		Try
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmCommand As New SqlCommand(strSQL, cnConnection)
					With cmCommand
						.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
						.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
						.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
						.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
						.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
						.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
						.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
						.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
						.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

						.ExecuteNonQuery()
					End With
				End Using

				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so a key violation shows there as
			' SqlException.
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Connection to the database {New SqlConnection(strConnectionString)}.</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	''' <returns>System.Guid: The Primary Key Value of the inserted row.</returns>
	Friend Overloads Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			) _
			As System.Guid

		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		'Set the Primary Key before we send the code out.
		Dim guidProductID As System.Guid = System.Guid.NewGuid

		Try
			' The caller's connection must already be open and is neither closed nor disposed
			' here; only the command is disposed. If the connection has a pending local
			' transaction, ADO.NET rejects a command without it, so use the transaction overload
			' then.
			Using cmCommand As New SqlCommand(strSQL, scConnection)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

		' The key is returned only after ExecuteNonQuery succeeded.
		Return guidProductID

	End Function

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Connection to the database {New SqlConnection(strConnectionString)}.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		Try
			' The caller's connection must already be open and stays open. A pending local
			' transaction on it makes this command fail, so use the transaction overload in that
			' case.
			Using cmCommand As New SqlCommand(strSQL, scConnection)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="stTransaction">Current SqlClient.SqlTransaction.</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	''' <returns>System.Guid: The Primary Key Value of the inserted row.</returns>
	Friend Overloads Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			) _
			As System.Guid

		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		'Set the Primary Key before we send the code out.
		Dim guidProductID As System.Guid = System.Guid.NewGuid

		Try
			' stTransaction must belong to scConnection. The row is kept only if the caller
			' commits; after a rollback the returned key names no row.
			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

		Return guidProductID

	End Function

	''' <summary>
	''' INSERT's a record into the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="stTransaction">Current SqlClient.SqlTransaction.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		Const strSQL As System.String = "INSERT INTO [pProduct] ([ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified]) VALUES (@ProductID, @ProductCode, @ProductName, @ProductDescription, @ProductCategory, @ProductIsSerial, @ProductIsActive, @ProductCreated, @ProductModified)"

		Try
			' stTransaction must belong to scConnection, and the insert is undone if the caller
			' rolls back.
			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Insert: Error inserting record to table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Update( _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		' Every column is overwritten, ProductCreated included, so the caller must pass the stored
		' creation date to keep it.
		Const strSQL As System.String = "UPDATE [pProduct] SET [ProductCode] = @ProductCode, [ProductName] = @ProductName, [ProductDescription] = @ProductDescription, [ProductCategory] = @ProductCategory, [ProductIsSerial] = @ProductIsSerial, [ProductIsActive] = @ProductIsActive, [ProductCreated] = @ProductCreated, [ProductModified] = @ProductModified WHERE [ProductID] = @ProductID"

		Try
			' Runs on its own connection, outside any transaction the caller may hold.
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmCommand As New SqlCommand(strSQL, cnConnection)
					With cmCommand
						.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
						.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
						.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
						.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
						.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
						.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
						.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
						.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
						.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

						' The row count is not checked, so an ID that matches no row changes
						' nothing and raises no error.
						.ExecuteNonQuery()
					End With
				End Using

				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException.
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="aspParams">Array of SqlParameter objects to update, (each parameter should be the same name as a column in the table: ProductCode, ProductName, ProductDescription, ProductCategory, ProductIsSerial, ProductIsActive, ProductCreated and ProductModified).</param>
	Friend Overloads Shared Sub Update( _
			ByVal guidProductID As System.Guid, _
			ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		' Builds the SET list from the names of the parameters passed in, so only those columns
		' change. Each name, stripped of its leading '@', is used as the column name. For example,
		' "@ProductName" gives "[ProductName] = @ProductName", and passing "@ProductCode" and
		' "@ProductName" gives "[ProductCode] = @ProductCode, [ProductName] = @ProductName".
		Dim lstColumns As New System.Collections.Generic.List(Of System.String)


		'Sql statement.
		Dim strSQL As String

		Try
			For Each spParam As SqlParameter In aspParams
				' A name without '@' is refused before any SQL is built. This throw is inside the
				' Try, so the caller receives it wrapped in a second ApplicationException by the
				' catch below.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName))
				Else : lstColumns.Add(("[" _
									+ (spParam.ParameterName.TrimStart("@"c) + ("] = " + spParam.ParameterName))))
				End If
			Next
			' With no parameters nothing follows SET, so the server rejects the statement and the
			' error comes back wrapped like any other failure.
			strSQL = ("UPDATE [pProduct] SET " _
						+ (String.Join(", ", lstColumns.ToArray) + " WHERE [ProductID] = @ProductID"))

			Using cnConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()
				Using cmCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, cnConnection)
					' @ProductID is added here for the WHERE clause, so the caller's list carries
					' only the values to set.
					cmCommand.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					' ADO.NET lets a SqlParameter sit in only one parameter collection, so the
					' same parameter objects cannot be passed to another call afterwards.
					cmCommand.Parameters.AddRange(aspParams)
					' The row count is not checked, so an ID that matches no row changes nothing
					' and raises no error.
					cmCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		' Overwrites every column, ProductCreated included, on the caller's open connection, which
		' is left open.
		Const strSQL As System.String = "UPDATE [pProduct] SET [ProductCode] = @ProductCode, [ProductName] = @ProductName, [ProductDescription] = @ProductDescription, [ProductCategory] = @ProductCategory, [ProductIsSerial] = @ProductIsSerial, [ProductIsActive] = @ProductIsActive, [ProductCreated] = @ProductCreated, [ProductModified] = @ProductModified WHERE [ProductID] = @ProductID"

		Try
			Using cmCommand As New SqlCommand(strSQL, scConnection)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					' No row count check: an unknown ProductID updates nothing, silently.
					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="aspParams">Array of SqlParameter objects to update, (each parameter should be the same name as a column in the table: ProductCode, ProductName, ProductDescription, ProductCategory, ProductIsSerial, ProductIsActive, ProductCreated and ProductModified).</param>
	Friend Overloads Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal guidProductID As System.Guid, _
			ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		' Same SET-list rule as the overload that opens its own connection. This one runs on the
		' caller's connection, which must already be open and is left open.
		Dim lstColumns As New System.Collections.Generic.List(Of System.String)


		'Sql statement.
		Dim strSQL As String

		Try
			For Each spParam As SqlParameter In aspParams
				' The throw is caught below and reaches the caller wrapped in a second
				' ApplicationException.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName))
				Else : lstColumns.Add(("[" _
									+ (spParam.ParameterName.TrimStart("@"c) + ("] = " + spParam.ParameterName))))
				End If
			Next
			' An empty parameter list leaves nothing after SET, and the server rejects the
			' statement.
			strSQL = ("UPDATE [pProduct] SET " _
						+ (String.Join(", ", lstColumns.ToArray) + " WHERE [ProductID] = @ProductID"))

			Using cmCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				cmCommand.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
				' Each SqlParameter can belong to only one collection, so these objects cannot be
				' reused in another command.
				cmCommand.Parameters.AddRange(aspParams)
				' No row count check: an unknown ProductID updates nothing, silently.
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="stTransaction">Current SqlClient.SqlTransaction.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="strProductCode">Value of "ProductCode".</param>
	''' <param name="strProductName">Value of "ProductName".</param>
	''' <param name="strProductDescription">Value of "ProductDescription".</param>
	''' <param name="strProductCategory">Value of "ProductCategory".</param>
	''' <param name="blnProductIsSerial">Value of "ProductIsSerial".</param>
	''' <param name="blnProductIsActive">Value of "ProductIsActive".</param>
	''' <param name="dtProductCreated">Value of "ProductCreated".</param>
	''' <param name="dtProductModified">Value of "ProductModified".</param>
	Friend Overloads Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal guidProductID As System.Guid, _
			ByVal strProductCode As System.String, _
			ByVal strProductName As System.String, _
			ByVal strProductDescription As System.String, _
			ByVal strProductCategory As System.String, _
			ByVal blnProductIsSerial As System.Boolean, _
			ByVal blnProductIsActive As System.Boolean, _
			ByVal dtProductCreated As System.DateTime, _
			ByVal dtProductModified As System.DateTime _
			)

		' Overwrites every column, ProductCreated included, inside the caller's transaction, which
		' must belong to scConnection.
		Const strSQL As System.String = "UPDATE [pProduct] SET [ProductCode] = @ProductCode, [ProductName] = @ProductName, [ProductDescription] = @ProductDescription, [ProductCategory] = @ProductCategory, [ProductIsSerial] = @ProductIsSerial, [ProductIsActive] = @ProductIsActive, [ProductCreated] = @ProductCreated, [ProductModified] = @ProductModified WHERE [ProductID] = @ProductID"

		Try
			Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				With cmCommand
					.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
					.Parameters.Add("@ProductCode", SqlDbType.NVarChar).Value = strProductCode
					.Parameters.Add("@ProductName", SqlDbType.NVarChar).Value = strProductName
					.Parameters.Add("@ProductDescription", SqlDbType.NVarChar).Value = strProductDescription
					.Parameters.Add("@ProductCategory", SqlDbType.NVarChar).Value = strProductCategory
					.Parameters.Add("@ProductIsSerial", SqlDbType.Bit).Value = blnProductIsSerial
					.Parameters.Add("@ProductIsActive", SqlDbType.Bit).Value = blnProductIsActive
					.Parameters.Add("@ProductCreated", SqlDbType.DateTime).Value = dtProductCreated
					.Parameters.Add("@ProductModified", SqlDbType.DateTime).Value = dtProductModified

					' No row count check, and the change stands only if the caller commits.
					.ExecuteNonQuery()
				End With
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' UPDATE's a record in the "pProduct" table.
	''' </summary>
	''' <param name="scConnection">Current SqlClient.SqlConnection.</param>
	''' <param name="stTransaction">Current SqlClient.SqlTransaction.</param>
	''' <param name="guidProductID">Value of "ProductID".</param>
	''' <param name="aspParams">Array of SqlParameter objects to update, (each parameter should be the same name as a column in the table: ProductCode, ProductName, ProductDescription, ProductCategory, ProductIsSerial, ProductIsActive, ProductCreated and ProductModified).</param>
	Friend Overloads Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal guidProductID As System.Guid, _
			ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		' Same SET-list rule as the other ParamArray overloads, run inside the caller's
		' transaction. The change stands only if the caller commits.
		Dim lstColumns As New System.Collections.Generic.List(Of System.String)


		'Sql statement.
		Dim strSQL As String

		Try
			For Each spParam As SqlParameter In aspParams
				' The throw is caught below and reaches the caller wrapped in a second
				' ApplicationException.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName))
				Else : lstColumns.Add(("[" _
									+ (spParam.ParameterName.TrimStart("@"c) + ("] = " + spParam.ParameterName))))
				End If
			Next
			' An empty parameter list leaves nothing after SET, and the server rejects the
			' statement.
			strSQL = ("UPDATE [pProduct] SET " _
						+ (String.Join(", ", lstColumns.ToArray) + " WHERE [ProductID] = @ProductID"))

			Using cmCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.Parameters.Add("@ProductID", SqlDbType.UniqueIdentifier).Value = guidProductID
				' Each SqlParameter can belong to only one collection, so these objects cannot be
				' reused in another command.
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clspProduct.Update: Error updating record in table ""pProduct"": " & ex.Message, ex)
		End Try

	End Sub

End Class
