Module mdlStartUp
    Public g_strConnectionString As String
    Public g_strUser As String
    Public g_strLabelDataFile As String
    Public g_strCartonLabel As String
    Public g_intDelayTimer As Integer
    Public g_blnPrintingStation As String
End Module
