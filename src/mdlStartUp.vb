''' <summary>
''' Loads the connection string, label data file, carton label and delay timer from the app settings
''' into module-wide globals, where Val turns a non-numeric delay into 0. It then opens a test
''' database connection. If the connection fails, the restart screen runs and startup stops.
''' Otherwise the login dialog opens, and the main menu runs only when login returns OK.
''' </summary>
Module mdlStartUp
    Public g_strConnectionString As String
    Public g_strUser As String
    Public g_strLabelDataFile As String
    Public g_strCartonLabel As String
    Public g_intDelayTimer As Integer
    Public g_blnPrintingStation As String

    Sub Main()
        Application.EnableVisualStyles()
        g_strConnectionString = clsAppConfigSettings.ReadSetting("ConnectionString")
        g_strLabelDataFile = clsAppConfigSettings.ReadSetting("LabelDataFile")
        g_strCartonLabel = clsAppConfigSettings.ReadSetting("CartonLabel")
        g_intDelayTimer = Val(clsAppConfigSettings.ReadSetting("DelayTimer"))
        Try
            Using cnTest As New SqlClient.SqlConnection(g_strConnectionString)
                cnTest.Open()
            End Using
        Catch ex As Exception
            Application.Run(New frmRestartScreen)
            Return
        End Try
        If New frmLogin(False).ShowDialog() = DialogResult.OK Then Application.Run(New frmMainMenu)
    End Sub
End Module
