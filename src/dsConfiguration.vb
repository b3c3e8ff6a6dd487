' The data set that frmConfigurationMachine's designer binds its grid to: the pConfiguration table
' (columns as in clspConfiguration's SELECT and the schema in Database/DraviRix.sql).
Public Class dsConfiguration
    Inherits DataSet

    Public Sub New()
        With Tables.Add("pConfiguration").Columns
            .Add("ConfigurationKey", GetType(String))
            .Add("ConfigurationValue", GetType(String))
            .Add("ConfigurationDescription", GetType(String))
        End With
    End Sub
End Class
