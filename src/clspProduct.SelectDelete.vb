Imports System.Data.SqlClient

Partial Friend NotInheritable Class clspProduct

#Region " SELECT Methods "

    ' Accepts only column names, brackets, dots, commas and sort keywords in an ORDER BY clause
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\., ]*$") Then
            Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    ''' Returns a DataSet containing all record data for the given parameter values.
    ''' A System.Data.SqlClient.SqlConnection object.
    ''' A System.Data.SqlClient.SqlTransaction object, or Nothing.
    ''' One or more System.Data.SqlClient.SqlParameter objects, containing parameter
    ''' data, that specify the WHERE clause for the SELECT query. Can be Nothing.
    ''' Returns a DataSet containing data that satisfies the query.
    ''' Thrown when an error occurs retrieving data from the database.
    Friend Overloads Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As DataSet

        ' With no parameters the query has no WHERE clause and returns every product.
        Try

            Dim saFields As New List(Of String)

            Dim strSQLQuery As String = "SELECT [ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified] FROM [pProduct]"

            ' Create the WHERE clause, based on the specified parameter values.
            For Each spParam As SqlParameter In aspParams
                ' A parameter name without '@' would not be a valid SQL placeholder, so it is
                ' rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name doubles as the column name, so each name must match a
                ' pProduct column. Example: "@ProductCode" gives "[ProductCode] = @ProductCode".
                saFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add the WHERE clause to the query. If no parameter values
            ' were specified, all records are returned.
            If saFields.Count > 0 Then
                ' Example: two parameters give "WHERE [ProductCode] = @ProductCode AND
                ' [ProductIsActive] = @ProductIsActive". All conditions must hold.
                strSQLQuery = strSQLQuery & " WHERE " & Join(saFields.ToArray, " AND ")
            End If

            ' Create a SqlCommand object.
            Using scCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)

                ' Add the parameters to the SqlCommand object.
                scCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Fill opens a closed connection and closes it again. The result table is
                    ' named "pProduct", which is the name callers look up in the DataSet.
                    Dim dsData As New DataSet
                    ' Fill a DataSet with the requested data.
                    daAdapter.Fill(dsData, "pProduct")

                    ' Return the dataset containing the requested data.
                    Return dsData

                End Using ' daAdapter
            End Using ' scCommand
        Catch exThreadEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped as a data error.
            Throw
        Catch exExcept As System.Exception
            ' Every other failure is wrapped, with the original kept as InnerException.
            Throw New System.ApplicationException("clspProduct.GetRecord: Error retrieving data from table ""pProduct"": " & exExcept.Message, exExcept)
        End Try

    End Function ' GetRecord

    ''' Returns a DataSet containing all record data for the values of those
    ''' columns containing character data types. The query uses the LIKE keyword,
    ''' so the WHERE clause returns the records that are "like" the specified
    ''' parameter values.
    ''' A System.Data.SqlClient.SqlConnection object.
    ''' A System.Data.SqlClient.SqlTransaction object, or Nothing.
    ''' One or more System.Data.SqlClient.SqlParameter objects, containing parameter
    ''' data, that specify the WHERE clause for the SELECT query.
    ''' Returns a DataSet containing data that satisfies the query.
    ''' Thrown when an error occurs retrieving data from the database.
    Friend Overloads Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter _
  ) As DataSet

        Try

            Dim saFields As New List(Of String)

            Dim strSQLQuery As String = "SELECT [ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified] FROM [pProduct]"

            ' Create the WHERE clause, based on the specified parameter values.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE. The caller supplies any % or _
                ' wildcards inside the value. A value without wildcards matches like equality.
                If TypeOf spParam.Value Is String Then
                    saFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as Booleans or Guids, are still compared exactly.
                    saFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the query. If no parameter values
            ' were specified, all records are returned.
            If saFields.Count > 0 Then
                strSQLQuery = strSQLQuery & " WHERE " & Join(saFields.ToArray, " AND ")
            End If

            ' Create a SqlCommand object.
            Using scCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)

                ' Add the parameters to the SqlCommand object.
                scCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    Dim dsData As New DataSet
                    ' Fill a DataSet with the requested data.
                    daAdapter.Fill(dsData, "pProduct")

                    ' Return the dataset containing the requested data.
                    Return dsData

                End Using ' daAdapter
            End Using ' scCommand
        Catch exThreadEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped as a data error.
            Throw
        Catch exExcept As System.Exception
            Throw New System.ApplicationException("clspProduct.GetRecord: Error retrieving data from table ""pProduct"": " & exExcept.Message, exExcept)
        End Try
    End Function ' GetRecordLike

    ''' Returns a DataSet of the products that match every parameter, sorted by strOrderBy. A
    ''' String value is compared with LIKE, any other value with =.
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim strSQLFilters As New List(Of String)
        Dim strSQL As String
        Try
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strSQLFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSQL = "SELECT [ProductID], [ProductCode], [ProductName], [ProductDescription], [ProductCategory], [ProductIsSerial], [ProductIsActive], [ProductCreated], [ProductModified] FROM [pProduct]"
            If strSQLFilters.Count > 0 Then strSQL &= " WHERE " & Join(strSQLFilters.ToArray, " AND ")
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnWorking As New SqlConnection(g_strConnectionString)
                cnWorking.Open()
                Using scWorking As New SqlCommand(strSQL, cnWorking)
                    scWorking.Parameters.AddRange(aspParams)
                    Using daWorking As New SqlDataAdapter(scWorking)
                        GetDataSetLikeSort = New DataSet
                        daWorking.Fill(GetDataSetLikeSort, "pProduct")
                    End Using
                End Using
                cnWorking.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clspProduct.GetDataSetLikeSort: Error retrieving data from table ""pProduct"": " & ex.Message, ex)
        End Try
    End Function

#End Region ' SELECT Methods

#Region " Module-Defined DELETE Methods "

    ''' Deletes a record from the specific table using the table's primary key.
    ''' The primary key value.
    Friend Overloads Shared Sub Delete( _
      ByVal guidProductID As Guid _
      )

        ' The row count is not checked, so deleting an ID that does not exist succeeds silently.
        Try

            ' Create Delete statement.
            Dim strSQLDelete As String = "DELETE FROM [pProduct] WHERE [ProductID] = @ProductID"

            ' Create and open a database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' This overload owns its connection and opens it from g_strConnectionString. The
                ' other overloads use a connection the caller has already opened.
                scConnection.Open()

                ' Create a command object.
                Using scCommand As New SqlCommand(strSQLDelete, scConnection)

                    ' Add parameter values.
                    scCommand.Parameters.AddWithValue("@ProductID", guidProductID)

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()

                End Using ' scCommand
                ' Close the connection.
                scConnection.Close()

            End Using ' scConnection
        Catch exThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As System.Exception
            Throw New System.ApplicationException("clspProduct.Delete: Error deleting data from table ""pProduct"": " & exExcept.Message, exExcept)
        End Try
    End Sub ' Delete

    ''' Deletes a record from the specific table using the table's primary key.
    ''' A System.Data.SqlClient.SqlConnection object.
    ''' The primary key value.
    Friend Overloads Shared Sub Delete( _
      ByVal scConnection As SqlConnection, _
      ByVal guidProductID As Guid _
  )

        ' The caller's connection must already be open. No transaction is set, so this overload
        ' cannot run on a connection that has a pending local transaction.
        Try

            ' Create Delete statement.
            Dim strSQLDelete As String = "DELETE FROM [pProduct] WHERE [ProductID] = @ProductID"

            ' Create a command object.
            Using scCommand As New SqlCommand(strSQLDelete, scConnection)

                ' Add parameter values.
                scCommand.Parameters.AddWithValue("@ProductID", guidProductID)

                ' Execute the query.
                scCommand.ExecuteNonQuery()

            End Using ' scCommand
        Catch exThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As System.Exception
            Throw New System.ApplicationException("clspProduct.Delete: Error deleting data from table ""pProduct"": " & exExcept.Message, exExcept)
        End Try

    End Sub ' Delete

    ''' Deletes a record from the specific table using the table's primary key.
    ''' A System.Data.SqlClient.SqlConnection object.
    ''' A System.Data.SqlClient.SqlTransaction object, or Nothing.
    ''' The primary key value.
    Friend Overloads Shared Sub Delete( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal guidProductID As Guid _
   )
        ' The caller's connection must be open, and stTransaction must belong to it when it is
        ' given.
        Try

            ' Create Delete statement.
            Dim strSQLDelete As String = "DELETE FROM [pProduct] WHERE [ProductID] = @ProductID"

            ' Create a command object.
            Using scCommand As New SqlCommand(strSQLDelete, scConnection, stTransaction)

                ' Add parameter values.
                scCommand.Parameters.AddWithValue("@ProductID", guidProductID)

                ' Execute the query.
                scCommand.ExecuteNonQuery()

            End Using ' scCommand
        Catch exThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As System.Exception
            Throw New System.ApplicationException("clspProduct.Delete: Error deleting data from table ""pProduct"": " & exExcept.Message, exExcept)
        End Try

    End Sub ' Delete

#End Region ' Module-Defined DELETE Methods

#Region " Module-Defined Methods "

    ''' <summary>
    ''' Finds an active product whose ProductCode equals the barcode exactly. Unlike GetRecord and
    ''' Delete, database errors are not wrapped here and reach the caller as thrown.
    ''' </summary>
    Friend Shared Function GetProductIDByBarcode(ByVal strBarcode As String) As Guid
        ' New Guid is Guid.Empty, which is returned when no active product matches.
        Dim guidProductID As New Guid

        Dim strSQLQuery As String

        strSQLQuery = "SELECT ProductID FROM pProduct WHERE (ProductCode = @ProductCode) AND (ProductIsActive = @ProductIsActive)"

        ' Create and open a database connection.
        Using scConnection As New SqlConnection(g_strConnectionString)

            'Create the SQLCommand instance
            Dim scCommand As New SqlCommand(strSQLQuery, scConnection)

            'Open up the database connection
            scConnection.Open()

            'Set all the appropriate parameters
            With scCommand
                ' AddWithValue infers the SQL type from the String, and the trailing assignment
                ' sets the same value again. A Nothing barcode leaves the parameter without a
                ' value, and the query then fails.
                .Parameters.AddWithValue("@ProductCode", strBarcode).Value = strBarcode
                .Parameters.AddWithValue("@ProductIsActive", True).Value = True

            End With

            'Pull the information from the database
            Dim drResults As SqlDataReader = scCommand.ExecuteReader

            'Loop through the reader until you hit the end
            Do While drResults.Read
                ' If several active rows match, the last one read wins. With no ORDER BY, which
                ' row that is is not fixed.
                guidProductID = If(drResults(0) Is Nothing, Nothing, CType(drResults(0), Guid))
            Loop

            'Close the reader
            drResults.Close()

            'Close the connection
            scConnection.Close()

        End Using

        Return guidProductID
    End Function ' GetProductIDByBarcode

    ''' <summary>
    ''' Same lookup as GetProductIDByBarcode, matched exactly on ProductName. It returns Guid.Empty
    ''' when nothing matches.
    ''' </summary>
    Friend Shared Function GetProductIDByName(ByVal strName As String) As Guid
        Dim guidProductID As New Guid

        Dim strSQLQuery As String

        strSQLQuery = "SELECT ProductID FROM pProduct WHERE (ProductName = @ProductName) AND (ProductIsActive = @ProductIsActive)"

        ' Create and open a database connection.
        Using scConnection As New SqlConnection(g_strConnectionString)

            'Create the SQLCommand instance
            Dim scCommand As New SqlCommand(strSQLQuery, scConnection)

            'Open up the database connection
            scConnection.Open()

            'Set all the appropriate parameters
            With scCommand
                .Parameters.AddWithValue("@ProductName", strName).Value = strName
                .Parameters.AddWithValue("@ProductIsActive", True).Value = True

            End With

            'Pull the information from the database
            Dim drResults As SqlDataReader = scCommand.ExecuteReader

            'Loop through the reader until you hit the end
            Do While drResults.Read
                ' If several active rows match, the last one read wins.
                guidProductID = If(drResults(0) Is Nothing, Nothing, CType(drResults(0), Guid))
            Loop

            'Close the reader
            drResults.Close()

            'Close the connection
            scConnection.Close()

        End Using

        Return guidProductID
    End Function ' GetProductIDByName

    ''' <summary>
    ''' Same lookup as GetProductIDByBarcode, matched exactly on ProductDescription. It returns
    ''' Guid.Empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetProductIDByDescription(ByVal strDescription As String) As Guid
        Dim guidProductID As New Guid

        Dim strSQLQuery As String

        strSQLQuery = "SELECT ProductID FROM pProduct WHERE (ProductDescription = @ProductDescription) AND (ProductIsActive = @ProductIsActive)"

        ' Create and open a database connection.
        Using scConnection As New SqlConnection(g_strConnectionString)

            'Create the SQLCommand instance
            Dim scCommand As New SqlCommand(strSQLQuery, scConnection)

            'Open up the database connection
            scConnection.Open()

            'Set all the appropriate parameters
            With scCommand
                .Parameters.AddWithValue("@ProductDescription", strDescription).Value = strDescription
                .Parameters.AddWithValue("@ProductIsActive", True).Value = True

            End With

            'Pull the information from the database
            Dim drResults As SqlDataReader = scCommand.ExecuteReader

            'Loop through the reader until you hit the end
            Do While drResults.Read
                ' If several active rows match, the last one read wins.
                guidProductID = If(drResults(0) Is Nothing, Nothing, CType(drResults(0), Guid))
            Loop

            'Close the reader
            drResults.Close()

            'Close the connection
            scConnection.Close()

        End Using

        Return guidProductID
    End Function ' GetProductIDByDescription

#End Region ' Module-Defined Methods

End Class
