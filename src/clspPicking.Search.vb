Partial Friend NotInheritable Class clspPicking

#Region "Methods"

    Friend Shared Function GetDataSetOrderGroup(strOrderNumber As String, strProductNumber As String, strSerialNumber As String, Optional blnDate As Boolean = False, Optional dtFrom As Date = Nothing, Optional dtTo As Date = Nothing) As DataSet
        ' The INNER JOIN drops any picking line whose UserID has no matching pUser row.
        Dim strSQL As String = "SELECT pPicking.PickingID, " & _
                                "pUser.UserName, " & _
                                "pPicking.PickingOrderNumber, " & _
                                "pPicking.PickingProductNumber, " & _
                                "pPicking.PickingSerialNumber, " & _
                                "pPicking.PickingQuantity, " & _
                                "pPicking.PickingCreatedDate, " & _
                                "pPicking.PickingModifiedDate, " & _
                                "pPicking.UserID, " & _
                                "pPicking.PickingGroupID " & _
              "FROM pPicking " & _
              "INNER JOIN pUser ON pPicking.UserID = pUser.UserID " & _
              "WHERE (pPicking.PickingOrderNumber LIKE @PickingOrderNumber) " & _
              "AND (pPicking.PickingProductNumber LIKE @PickingProductNumber) " & _
              "AND (pPicking.PickingSerialNumber LIKE @PickingSerialNumber) "

        ' Whole days: from the start of dtFrom up to, not including, the start of the day after dtTo.
        If blnDate Then strSQL &= "AND (pPicking.PickingCreatedDate >= @DateFrom) AND (pPicking.PickingCreatedDate < @DateTo) "
        strSQL &= "ORDER BY pPicking.PickingOrderNumber, pPicking.PickingGroupID"

        ' Using closes the connection even if Fill throws.
        Using dbConnect As New SqlClient.SqlConnection(g_strConnectionString)
            Dim dbCommand As New SqlClient.SqlCommand(strSQL, dbConnect)

            dbConnect.Open()
            With dbCommand
                ' Each filter is wrapped in % so it matches anywhere in the column.
                .Parameters.AddWithValue("@PickingOrderNumber", "%" & strOrderNumber & "%")
                .Parameters.AddWithValue("@PickingProductNumber", "%" & strProductNumber & "%")
                .Parameters.AddWithValue("@PickingSerialNumber", "%" & strSerialNumber & "%")
                If blnDate Then .Parameters.AddWithValue("@DateFrom", dtFrom.Date) : .Parameters.AddWithValue("@DateTo", dtTo.Date.AddDays(1))
            End With

            Dim dsTemp As New System.Data.DataSet
            Dim adapter As New SqlClient.SqlDataAdapter(dbCommand)
            adapter.Fill(dsTemp, "pPicking")
            dbConnect.Close()

            Return dsTemp
        End Using

    End Function

#End Region

End Class
