' The data set that frmProductView's designer binds its grid to: the pProduct table (columns as in
' clspProduct's SELECT and the schema in Database/DraviRix.sql).
Public Class dspProduct
    Inherits DataSet

    Public Sub New()
        With Tables.Add("pProduct").Columns
            .Add("ProductID", GetType(Guid))
            .Add("ProductCode", GetType(String))
            .Add("ProductName", GetType(String))
            .Add("ProductDescription", GetType(String))
            .Add("ProductCategory", GetType(String))
            .Add("ProductIsSerial", GetType(Boolean))
            .Add("ProductIsActive", GetType(Boolean))
            .Add("ProductCreated", GetType(Date))
            .Add("ProductModified", GetType(Date))
        End With
    End Sub
End Class
