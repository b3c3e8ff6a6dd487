Public Class MenuTests
    Public Sub New()
        Connect()
    End Sub

    ' Types strText into the input box titled strTitle and presses its OK.
    Private Shared Function Answer(strTitle As String, strText As String) As Func(Of Boolean)
        Return Function()
                   Dim frm As Form = OpenForm(strTitle)
                   If frm Is Nothing Then Return False
                   frm.Controls.OfType(Of TextBox).First().Text = strText
                   FindButton(frm, "OK").PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub CreateUserChecksTheConfigurationPasswordAndAddsAUserWhoCanLogIn()
        Dim strName As String = Unique("user")
        Dim strMessage As String = Nothing
        Dim strBlankName As String = Nothing
        Dim objRowID As Object = Nothing
        Using frmMain As New frmMainMenu
            frmMain.Show()
            Drive(Sub() frmMain.CreateUserToolStripMenuItem.PerformClick(),
                  Answer("Configuration Password", "wrong"),
                  Function()
                      strMessage = TakeMessage()
                      Return strMessage IsNot Nothing
                  End Function)
            Dim frmUsers As frmUser = Nothing
            Drive(Sub() frmMain.CreateUserToolStripMenuItem.PerformClick(),
                  Answer("Configuration Password", "PassWord"),
                  Function()
                      frmUsers = CType(OpenForm("frmUser"), frmUser)
                      If frmUsers Is Nothing Then Return False
                      FindButton(frmUsers.dg, "New User").PerformClick()
                      Return True
                  End Function,
                  Function()
                      If Not frmUsers.dgEdit.Visible Then Return False
                      frmUsers.ugcpUserPassword.Text = "pw"
                      frmUsers.btnTemplateOk.PerformClick()
                      Return True
                  End Function,
                  Function()
                      strBlankName = TakeMessage()
                      Return strBlankName IsNot Nothing
                  End Function,
                  Function()
                      frmUsers.ugcpUserName.Text = strName
                      frmUsers.btnTemplateOk.PerformClick()
                      objRowID = Shown(frmUsers.dg).Cast(Of DataRow).Single(Function(r) CStr(r("UserName")) = strName)("UserID")
                      frmUsers.btnClose.PerformClick()
                      Return True
                  End Function)
        End Using
        Assert.Equal("Invalid password...", strMessage)
        Assert.Equal("User name can not be blank...", strBlankName)
        Assert.Equal(clspUser.GetID(strName, "pw"), objRowID)
    End Sub

    <Fact>
    Public Sub PrintingStationPrintsUnprintedLabelsAndMarksThemPrinted()
        Dim guidLabel As Guid = Guid.NewGuid
        Execute("INSERT INTO pLabel (LabelID, LabelCreatedDate, LabelIsPrinted) VALUES (@LabelID, @LabelCreatedDate, @LabelIsPrinted)",
                New SqlParameter("@LabelID", guidLabel), New SqlParameter("@LabelCreatedDate", Now), New SqlParameter("@LabelIsPrinted", False))
        Dim strDataFile As String = IO.Path.GetTempFileName()
        clsAppConfigSettings.WriteSetting("csvLabelPath", strDataFile)
        g_strLabelDataFile = strDataFile
        g_strCartonLabel = Unique("carton") & ".btw"
        g_intDelayTimer = 0
        Using frmMain As New frmMainMenu
            frmMain.Show()
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            Assert.Equal("Printing Station", frmMain.lblPrintingStation.Text)
            Dim dtEnd As Date = Now.AddSeconds(20)
            Do While Now < dtEnd AndAlso clspLabel.GetDataSetSort("LabelID", New SqlParameter("@LabelID", guidLabel), New SqlParameter("@LabelIsPrinted", True)).Tables(0).Rows.Count = 0
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            Assert.Equal("User Station", frmMain.lblPrintingStation.Text)
        End Using
        Assert.Single(clspLabel.GetDataSetSort("LabelID", New SqlParameter("@LabelID", guidLabel), New SqlParameter("@LabelIsPrinted", True)).Tables(0).Rows)
        Assert.Contains(guidLabel.ToString(), IO.File.ReadAllText(strDataFile), StringComparison.OrdinalIgnoreCase)
        Assert.Contains("printed " & g_strCartonLabel, IO.File.ReadAllText(Environment.GetEnvironmentVariable("BARTENDER_LOG")))
    End Sub

    <Fact>
    Public Sub LabelFileChosenThroughTheDialogIsKeptInTheSetting()
        Dim strLabel As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("carton") & ".btw")
        IO.File.WriteAllText(strLabel, "")
        Dim strChosen As String = Nothing
        Drive(Sub() strChosen = New clsBartender().FindLabelPath("Select Label", IO.Path.GetTempPath(), "CartonLabel"),
              Function()
                  Dim frm As Form = OpenForm("Select Label")
                  If frm Is Nothing Then Return False
                  FindCombo(frm).Text = strLabel
                  FindButton(frm, "Open").PerformClick()
                  Return True
              End Function)
        Assert.Equal(strLabel, strChosen)
        Assert.Equal(strLabel, clsAppConfigSettings.ReadSetting("CartonLabel"))
    End Sub

    ' The file dialog's file name box: its one editable combo box.
    Private Shared Function FindCombo(ctl As Control) As ComboBox
        For Each child As Control In ctl.Controls
            If TypeOf child Is ComboBox AndAlso CType(child, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return CType(child, ComboBox)
            FindCombo = FindCombo(child)
            If FindCombo IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function
End Class
