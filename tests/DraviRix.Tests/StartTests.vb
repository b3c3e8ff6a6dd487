''' <summary>
''' Starts the program at mdlStartUp.Main and steers its login, main menu and restart forms through
''' Drive. Each test first writes the connection string into the app settings, because Main is
''' expected to read it from there. One test uses the real test database and the other uses an
''' address that reaches no server.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' This is the same variable that Connect reads; the SQL Server label shown on the menu is
    ''' checked against its Data Source part.
    ''' </summary>
    Private ReadOnly m_strConnection As String = Environment.GetEnvironmentVariable("DRAVIRIX_CONNECTION")

    Public Sub New()
        Connect()
    End Sub

    Private Shared Function LogIn(strName As String, strPassword As String) As Func(Of Boolean)
        Return Function()
                   Dim frm As frmLogin = CType(OpenForm("frmLogin"), frmLogin)
                   ' Returning False keeps Drive retrying until a login form is visible, including
                   ' the one that opens again after log off.
                   If frm Is Nothing Then Return False
                   frm.txtUserName.Text = strName
                   frm.txtPassword.Text = strPassword
                   frm.btnOK.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub StartLogsInShowsTheMainMenuLogsOffAndExits()
        Dim strOther As String = Unique("user")
        ' A second user, who logs in after the admin logs off.
        clspUser.Insert(strOther, "pw", True)
        clsAppConfigSettings.WriteSetting("ConnectionString", m_strConnection)
        Dim strMessage As String = Nothing
        Dim astrStatus() As String = Nothing
        Dim strUserAfterLogOff As String = Nothing
        Drive(Sub() mdlStartUp.Main(),
              LogIn("admin", "wrong"),
              Function()
                  strMessage = TakeMessage()
                  Return strMessage IsNot Nothing
              End Function,
              LogIn("admin", "admin"),
              Function()
                  Dim frm As frmMainMenu = CType(OpenForm("frmMainMenu"), frmMainMenu)
                  If frm Is Nothing Then Return False
                  astrStatus = {frm.Text, frm.lblUser.Text, frm.lblSQLServer.Text, frm.lblDBName.Text, frm.lblPrintingStation.Text}
                  ' Log off opens the login form modally inside this step. The next step's timer
                  ' still ticks there and logs in as the other user, so the label read after the
                  ' click already names that user.
                  frm.LogOffToolStripMenuItem.PerformClick()
                  strUserAfterLogOff = frm.lblUser.Text
                  frm.ExitToolStripMenuItem.PerformClick()
                  Return True
              End Function,
              LogIn(strOther, "pw"))
        Assert.Equal("Invalid user name or password...", strMessage)
        Assert.Contains("Version - ", astrStatus(0))
        Assert.Equal("User : admin", astrStatus(1))
        Assert.Equal("SQL Server: " & m_strConnection.Split(";"c)(0).Replace("Data Source=", ""), astrStatus(2))
        Assert.Equal("Database Name: DraviRix", astrStatus(3))
        Assert.Equal("User Station", astrStatus(4))
        Assert.Equal("User : " & strOther, strUserAfterLogOff)
    End Sub

    <Fact>
    Public Sub UnreachableDatabaseShowsTheRestartScreenThatCancelCloses()
        ' The two-second timeout makes Main give up on the connection quickly and show the restart
        ' screen.
        clsAppConfigSettings.WriteSetting("ConnectionString", UnreachableDatabase)
        Dim strShown As String = Nothing
        Drive(Sub() mdlStartUp.Main(),
              Function()
                  Dim frm As frmRestartScreen = CType(OpenForm("frmRestartScreen"), frmRestartScreen)
                  If frm Is Nothing Then Return False
                  strShown = frm.lblmsg.Text
                  frm.btnCancel.PerformClick()
                  Return True
              End Function)
        Assert.StartsWith("Program will restart in", strShown)
    End Sub
End Class
