Partial Friend NotInheritable Class clspStocktake

#Region "Methods"

    Friend Shared Function GetDataSet(strLocation As String, strProductNumber As String, strSerialNumber As String, Optional blnDate As Boolean = False, Optional dtFrom As Date = Nothing, Optional dtTo As Date = Nothing) As DataSet
        Dim strSQL As String = Nothing

        If blnDate Then
            ' As the Else branch, plus whole days: from the start of dtFrom up to, not including,
            ' the start of the day after dtTo.
            strSQL = "SELECT pStocktake.StocktakeID, " & _
                                "pUser.UserName, " & _
                                "pStocktake.StocktakeLocation, " & _
                                "pStocktake.StocktakeProductNumber, " & _
                                "pStocktake.StocktakeSerialNumber, " & _
                                "pStocktake.StocktakeQuantity, " & _
                                "pStocktake.StocktakeCreatedDate, " & _
                                "pStocktake.StocktakeModifiedDate, " & _
                                "pStocktake.UserID, " & _
                                "pStocktake.StocktakeGroupID, " & _
                                "pStocktake.StocktakeIsActive " & _
              "FROM pStocktake " & _
              "INNER JOIN pUser ON pStocktake.UserID = pUser.UserID " & _
              "WHERE (pStocktake.StocktakeLocation LIKE @StocktakeLocation) " & _
              "AND (pStocktake.StocktakeProductNumber LIKE @StocktakeProductNumber) " & _
              "AND (pStocktake.StocktakeSerialNumber LIKE @StocktakeSerialNumber) " & _
              "AND (pStocktake.StocktakeIsActive = @StocktakeIsActive) " & _
              "AND (pStocktake.StocktakeCreatedDate >= @DateFrom) " & _
              "AND (pStocktake.StocktakeCreatedDate < @DateTo) " & _
              "ORDER BY pStocktake.StocktakeLocation, " & _
              "pStocktake.StocktakeProductNumber, " & _
              "pStocktake.StocktakeSerialNumber"
        Else
            ' The INNER JOIN drops any count whose UserID has no matching pUser row.
            strSQL = "SELECT pStocktake.StocktakeID, " & _
                                "pUser.UserName, " & _
                                "pStocktake.StocktakeLocation, " & _
                                "pStocktake.StocktakeProductNumber, " & _
                                "pStocktake.StocktakeSerialNumber, " & _
                                "pStocktake.StocktakeQuantity, " & _
                                "pStocktake.StocktakeCreatedDate, " & _
                                "pStocktake.StocktakeModifiedDate, " & _
                                "pStocktake.UserID, " & _
                                "pStocktake.StocktakeGroupID, " & _
                                "pStocktake.StocktakeIsActive " & _
              "FROM pStocktake " & _
              "INNER JOIN pUser ON pStocktake.UserID = pUser.UserID " & _
              "WHERE (pStocktake.StocktakeLocation LIKE @StocktakeLocation) " & _
              "AND (pStocktake.StocktakeProductNumber LIKE @StocktakeProductNumber) " & _
              "AND (pStocktake.StocktakeSerialNumber LIKE @StocktakeSerialNumber) " & _
              "AND (pStocktake.StocktakeIsActive = @StocktakeIsActive)" & _
              "ORDER BY pStocktake.StocktakeLocation, " & _
              "pStocktake.StocktakeProductNumber, " & _
              "pStocktake.StocktakeSerialNumber"

        End If

        ' Using closes the connection even if Fill throws.
        Using dbConnect As New SqlClient.SqlConnection(g_strConnectionString)
            Dim dbCommand As New SqlClient.SqlCommand(strSQL, dbConnect)

            dbConnect.Open()
            With dbCommand
                ' Each filter is wrapped in % so it matches anywhere in the column, e.g. "A1"
                ' becomes "%A1%" and matches "BA12". An empty filter matches every non-null value.
                ' The value given to AddWithValue is replaced by the wrapped one.
                .Parameters.AddWithValue("@StocktakeLocation", strLocation).Value = "%" & strLocation & "%"
                .Parameters.AddWithValue("@StocktakeProductNumber", strProductNumber).Value = "%" & strProductNumber & "%"
                .Parameters.AddWithValue("@StocktakeSerialNumber", strSerialNumber).Value = "%" & strSerialNumber & "%"
                ' Only active counts are returned.
                .Parameters.AddWithValue("@StocktakeIsActive", True).Value = True
                If blnDate Then .Parameters.AddWithValue("@DateFrom", dtFrom.Date) : .Parameters.AddWithValue("@DateTo", dtTo.Date.AddDays(1))
            End With

            Dim dsTemp As New System.Data.DataSet
            Dim adapter As New SqlClient.SqlDataAdapter(dbCommand)
            ' The results go into a table named "pStocktake" inside the returned DataSet.
            adapter.Fill(dsTemp, "pStocktake")
            dbConnect.Close()

            Return dsTemp
        End Using

    End Function

#End Region

End Class
