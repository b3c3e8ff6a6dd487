''' <summary>
''' Works the main menu's forms as a user would and checks the results both on screen and in the
''' database. Drive runs timed steps inside the modal dialogs that a click opens. The create-user
''' test goes through the configuration password box twice, the blank-name message, a forced failed
''' save and then a real save. The printing-station test toggles a print pass and expects labels
''' marked printed, written to the data file and logged. The last test picks a label file through
''' its dialog.
''' </summary>
Public Class MenuTests
    Public Sub New()
        Connect()
    End Sub

    ' Types strText into the input box titled strTitle and presses its OK.
    Private Shared Function Answer(strTitle As String, strText As String) As Func(Of Boolean)
        Return Function()
                   Dim frm As Form = OpenForm(strTitle)
                   ' Returning False makes Drive retry this step on its next tick until the input
                   ' box is showing.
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
        Dim strSaveError As String = Nothing
        Dim objRowID As Object = Nothing
        Using frmMain As New frmMainMenu
            frmMain.Show()
            ' The first click gets a wrong password, so the only following step collects the
            ' refusal message.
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
                      ' The step waits until the New User template shows; only a password is
                      ' typed, so OK meets the blank-name check.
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
                      ' The save first fails against the unreachable database; SaveWithoutDatabase
                      ' then restores the connection, so the next click really saves.
                      strSaveError = SaveWithoutDatabase(frmUsers.btnTemplateOk)
                      frmUsers.btnTemplateOk.PerformClick()
                      ' The saved row must appear exactly once in the grid's bound data, and its
                      ' UserID must match the ID that logging in with pw returns.
                      objRowID = Shown(frmUsers.dg).Cast(Of DataRow).Single(Function(r) CStr(r("UserName")) = strName)("UserID")
                      frmUsers.btnClose.PerformClick()
                      Return True
                  End Function)
        End Using
        Assert.Equal("Invalid password...", strMessage)
        Assert.Equal("User name can not be blank...", strBlankName)
        Assert.StartsWith("Save User - ", strSaveError)
        Assert.Equal(clspUser.GetID(strName, "pw"), objRowID)
    End Sub

    Private Shared Function NewLabel() As Guid
        NewLabel = Guid.NewGuid
        ' Inserts an unprinted label with plain SQL so that the printing station has this label to
        ' pick up; the new ID is the return value.
        Execute("INSERT INTO pLabel (LabelID, LabelCreatedDate, LabelIsPrinted) VALUES (@LabelID, @LabelCreatedDate, @LabelIsPrinted)",
                New SqlParameter("@LabelID", NewLabel), New SqlParameter("@LabelCreatedDate", Now), New SqlParameter("@LabelIsPrinted", False))
    End Function

    Private Shared Function IsPrinted(guidLabel As Guid) As Boolean
        ' The search filters on both ID and printed flag, so one row means this label is marked
        ' printed.
        Return clspLabel.GetDataSetSort("LabelID", New SqlParameter("@LabelID", guidLabel), New SqlParameter("@LabelIsPrinted", True)).Tables(0).Rows.Count = 1
    End Function

    ' Pumps messages until the condition holds or 20 seconds have passed.
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim dtEnd As Date = Now.AddSeconds(20)
        Do While Now < dtEnd AndAlso Not condition()
            ' DoEvents lets the UI thread's timers, Drive's step timers among them, tick during
            ' the wait.
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    <Fact>
    Public Sub PrintingStationPrintsUnprintedLabelsAndMarksThemPrinted()
        clsAppConfigSettings.WriteSetting("Printing Station", "False")
        Dim guidLabel As Guid = NewLabel()
        Dim strDataFile As String = IO.Path.GetTempFileName()
        ' The CSV path lies under a directory that does not exist, so the first print pass fails
        ' and shows its error.
        clsAppConfigSettings.WriteSetting("csvLabelPath", IO.Path.Combine(strDataFile & ".missing", "LabelData.csv"))
        g_strLabelDataFile = strDataFile
        g_strCartonLabel = Unique("carton") & ".btw"
        g_intDelayTimer = 3000
        Dim strError As String = Nothing
        Using frmMain As New frmMainMenu
            frmMain.Show()
            ' A pass that fails shows its error.
            Drive(Sub()
                      frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
                      ' Waiting inside the click lets the next step take the error box before the
                      ' click returns.
                      WaitFor(Function() strError IsNot Nothing)
                  End Sub,
                  Function()
                      strError = TakeMessage()
                      Return strError IsNot Nothing
                  End Function)
            ' This toggle follows the failed pass; the path is repaired before the next toggle,
            ' which must show Printing Station.
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            clsAppConfigSettings.WriteSetting("csvLabelPath", strDataFile)
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            Assert.Equal("Printing Station", frmMain.lblPrintingStation.Text)
            ' Disabled while its first pass prints, the station lets the pass end before it turns
            ' off, and can be set again at once.
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            Assert.Equal("User Station", frmMain.lblPrintingStation.Text)
            Assert.True(IsPrinted(guidLabel))
            guidLabel = NewLabel()
            frmMain.SetPrintingStationToolStripMenuItem.PerformClick()
            ' Closed while a pass prints, the program lets the pass end.
            frmMain.Close()
            Assert.True(IsPrinted(guidLabel))
        End Using
        clsAppConfigSettings.WriteSetting("Printing Station", "False")
        Assert.StartsWith("Print Label - ", strError)
        ' The label's GUID text must be in the data file, matched without regard to case.
        Assert.Contains(guidLabel.ToString(), IO.File.ReadAllText(strDataFile), StringComparison.OrdinalIgnoreCase)
        ' The unique carton name must appear as printed in the log file named by BARTENDER_LOG.
        Assert.Contains("printed " & g_strCartonLabel, IO.File.ReadAllText(Environment.GetEnvironmentVariable("BARTENDER_LOG")))
    End Sub

    <Fact>
    Public Sub LabelFileChosenThroughTheDialogIsKeptInTheSetting()
        Dim strLabel As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("carton") & ".btw")
        IO.File.WriteAllText(strLabel, "")
        Dim strChosen As String = Nothing
        ' FindLabelPath blocks on its file dialog, so ChooseFile types the path and presses Open
        ' from a timer step.
        Drive(Sub() strChosen = New clsBartender().FindLabelPath("Select Label", IO.Path.GetTempPath(), "CartonLabel"),
              ChooseFile("Select Label", strLabel, "Open"))
        Assert.Equal(strLabel, strChosen)
        Assert.Equal(strLabel, clsAppConfigSettings.ReadSetting("CartonLabel"))
    End Sub
End Class
