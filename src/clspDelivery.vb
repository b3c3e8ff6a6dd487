Friend NotInheritable Class clspDelivery

#Region "Methods"

    Friend Shared Function GetDataSet(strConNumber As String, strOrderNumber As String, Optional blnDate As Boolean = False, Optional dtFrom As Date = Nothing, Optional dtTo As Date = Nothing) As DataSet
        ' The INNER JOIN drops any delivery whose UserID has no matching pUser row.
        Dim strSQL As String = "SELECT pDelivery.DeliveryID, " & _
                                "pUser.UserName, " & _
                                "pDelivery.DeliveryCreatedDate, " & _
                                "pDelivery.DeliveryConNumber, " & _
                                "pDelivery.DeliveryOrderNumber " & _
              "FROM pDelivery " & _
              "INNER JOIN pUser ON pDelivery.UserID = pUser.UserID " & _
              "WHERE (pDelivery.DeliveryConNumber LIKE @DeliveryConNumber) " & _
              "AND (pDelivery.DeliveryOrderNumber LIKE @DeliveryOrderNumber) "

        ' Whole days: from the start of dtFrom up to, not including, the start of the day after dtTo.
        If blnDate Then strSQL &= "AND (pDelivery.DeliveryCreatedDate >= @DateFrom) AND (pDelivery.DeliveryCreatedDate < @DateTo) "
        strSQL &= "ORDER BY pDelivery.DeliveryCreatedDate"

        ' Using closes the connection even if Fill throws.
        Using dbConnect As New SqlClient.SqlConnection(g_strConnectionString)
            Dim dbCommand As New SqlClient.SqlCommand(strSQL, dbConnect)

            dbConnect.Open()
            With dbCommand
                ' Each filter is wrapped in % so it matches anywhere in the column.
                .Parameters.AddWithValue("@DeliveryConNumber", "%" & strConNumber & "%")
                .Parameters.AddWithValue("@DeliveryOrderNumber", "%" & strOrderNumber & "%")
                If blnDate Then .Parameters.AddWithValue("@DateFrom", dtFrom.Date) : .Parameters.AddWithValue("@DateTo", dtTo.Date.AddDays(1))
            End With

            Dim dsTemp As New System.Data.DataSet
            Dim adapter As New SqlClient.SqlDataAdapter(dbCommand)
            adapter.Fill(dsTemp, "pDelivery")
            dbConnect.Close()

            Return dsTemp
        End Using

    End Function

#End Region

End Class
