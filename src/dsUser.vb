' The data set that frmUser's designer binds its grid to: the pUser table (columns as in
' clspUser's SELECT and the schema in Database/DraviRix.sql).
Public Class dsUser
    Inherits DataSet

    Public Sub New()
        With Tables.Add("pUser").Columns
            .Add("UserID", GetType(Guid))
            .Add("UserName", GetType(String))
            .Add("UserPassword", GetType(String))
            .Add("UserIsActive", GetType(Boolean))
        End With
    End Sub
End Class
