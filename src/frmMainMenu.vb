Imports System.IO
Imports System.Data.SqlClient
Public Class frmMainMenu
    Public m_ChildFormNumber As Long
    Dim frm As Form

    Private WithEvents m_tmrDisplayInstruction As New Timer
    Private WithEvents m_tmrSynch As Timer
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private WithEvents bgPrintLabel As New ComponentModel.BackgroundWorker
    Private Sub bgPrintLabel_Start()
        ' CancelAsync throws InvalidOperationException unless this is set first, so it is set on
        ' every start.
        bgPrintLabel.WorkerSupportsCancellation = True
        ' RunWorkerAsync throws if the worker is still busy. Load and the menu toggle are the only
        ' callers, and each starts it only when the station becomes a printing station, after
        ' bgPrintLabel_Stop has waited for any earlier run to end.
        bgPrintLabel.RunWorkerAsync()
    End Sub
    Private Sub bgPrintLabel_Stop()
        Try
            bgPrintLabel.CancelAsync()
        Catch ex As Exception
        End Try
        ' CancelAsync only sets a flag. The worker checks it at the end of a pass, so this waits,
        ' pumping messages for its completion, until that pass has ended.
        Do While bgPrintLabel.IsBusy
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
        bgPrintLabel.Dispose()
    End Sub
    ''' <summary>
    ''' Polls forever until cancelled. A pass prints only when the label data file is missing or not
    ''' read-only.
    ''' </summary>
    Private Sub bgPrintLabel_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgPrintLabel.DoWork
        Dim booOneFileInUse As Boolean = False
        Do
            If File.Exists(g_strLabelDataFile) Then
                Dim attr As FileAttributes = File.GetAttributes(g_strLabelDataFile)
                ' A read-only data file means this pass waits one second and skips the database
                ' query.
                If (attr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    DelaymSeconds(1000)
                    booOneFileInUse = False
                Else
                    booOneFileInUse = True
                End If
            Else
                booOneFileInUse = True
            End If
            If booOneFileInUse Then
                ' Fetches labels with LabelIsPrinted = False, oldest LabelCreatedDate first.
                Dim dts As DataSet = clspLabel.GetDataSetSort("LabelCreatedDate", New SqlParameter() {New SqlParameter("@LabelIsPrinted", False)})
                If dts.Tables(0).Rows.Count > 0 Then
                    ' These columns are added empty so the table carries them when it is handed to
                    ' PrintBulkLabels.
                    dts.Tables(0).Columns.Add("ProductName")
                    dts.Tables(0).Columns.Add("ProductDescription")
                    dts.Tables(0).Columns.Add("PickingSerialNumber")
                    dts.Tables(0).Columns.Add("PickingQuantity")
                    clsPrintLabel.PrintBulkLabels(dts, g_strCartonLabel)
                    ' Waits g_intDelayTimer milliseconds after printing before the dataset is
                    ' written back through clspLabel.Update.
                    DelaymSeconds(g_intDelayTimer)
                    clspLabel.Update(dts)
                    Threading.Thread.Sleep(1000)
                End If
            End If
            ' Cancellation is seen only here, after a full pass, never in the middle of printing.
            If bgPrintLabel.CancellationPending Then Exit Do
        Loop
        If bgPrintLabel.CancellationPending Then
            ' Lets RunWorkerCompleted report the run as cancelled rather than finished.
            e.Cancel = True
        End If
    End Sub

    Private Sub bgPrintLabel_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgPrintLabel.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show("Print Label - " & e.Error.Message)
        ElseIf e.Cancelled Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' Waits while pumping messages, until lngmSeconds milliseconds have passed.
    ''' </summary>
    Private Sub DelaymSeconds(ByVal lngmSeconds As Long)
        Try
            Dim swDelay As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            Do While swDelay.ElapsedMilliseconds < lngmSeconds
                Application.DoEvents()
            Loop
        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub frmMainMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The worker is stopped before Bartender is closed, since the worker prints through the
        ' label classes.
        bgPrintLabel_Stop()
        Dim objBartender As New clsBartender
        objBartender.CloseBartender()
    End Sub
    Private Sub frmMainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Application.ProductName & "    " & String.Format("Version - {0}", My.Application.Info.Version.ToString)
        pbImport.Visible = False
        lblnstruction.Visible = False
        Dim sItems() As String
        ' Each ';' segment is matched by text. "Data Source=SRV;Initial Catalog=Stock" shows "SQL
        ' Server: SRV" and "Database Name: Stock".
        sItems = Split(g_strConnectionString, ";")
        For ii As Integer = 0 To sItems.Length - 1
            If InStr(sItems(ii), "Data Source") > 0 Then lblSQLServer.Text = "SQL Server: " & Trim(Replace(sItems(ii), "Data Source=", ""))
            If InStr(sItems(ii), "Initial") > 0 Then lblDBName.Text = "Database Name: " & Trim(Replace(sItems(ii), "Initial Catalog=", ""))
        Next
        lblIPAddress.Text = "IP Address: " & clsNetwork.GetMachineIPAddress
        lblComputerName.Text = "Computer Name: " & Environment.MachineName
        lblUser.Text = "User : " & g_strUser
        lblnstruction.Text = ""
        ' Overrides the designer value of 189.
        SplitContainer1.SplitterDistance = 150
        ' The setting is stored as the text "True" or "False". When it is missing or empty, it is
        ' written back as "False".
        g_blnPrintingStation = clsAppConfigSettings.ReadSetting("Printing Station")
        If String.IsNullOrEmpty(g_blnPrintingStation) Then
            g_blnPrintingStation = "False"
            clsAppConfigSettings.WriteSetting("Printing Station", g_blnPrintingStation)
            SetPrintingStationToolStripMenuItem.Text = "Set As Printing Station"
            lblPrintingStation.Text = "User Station"
        Else
            ' CBool throws on any text other than a Boolean literal.
            If CBool(g_blnPrintingStation) Then
                SetPrintingStationToolStripMenuItem.Text = "Disable As Printing Station"
                lblPrintingStation.Text = "Printing Station"
                Application.DoEvents()
                bgPrintLabel_Start()
            Else
                SetPrintingStationToolStripMenuItem.Text = "Set As Printing Station"
                lblPrintingStation.Text = "User Station"
            End If
        End If
    End Sub

#Region "Main Menu"
    Private Sub MainMenu_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles MainMenu.ItemClick
        Try
            ' Only one child form is kept, in frm. The count is reset to 0 and then raised to 1,
            ' so every title reads "Window 1".
            For ii As Integer = 0 To m_ChildFormNumber - 1
                frm.Close()
                m_ChildFormNumber = 0
            Next
            ' These keys must match the Key values set in the designer exactly, trailing spaces
            ' included.
            Select Case e.Item.Group.Key
                Case "Main Menu"
                    Select Case e.Item.Key
                        Case "Picking View"
                            frm = New frmPickingView
                            frm.TopLevel = False
                            ' Places the child inside the right pane beside the explorer bar.
                            frm.Parent = SplitContainer1.Panel2
                            m_ChildFormNumber = m_ChildFormNumber + 1
                            frm.Text = "Window " & CStr(m_ChildFormNumber)
                            frm.Show()
                        Case "Delivery View"
                            frm = New frmDeliveryView
                            frm.TopLevel = False
                            frm.Parent = SplitContainer1.Panel2
                            m_ChildFormNumber = m_ChildFormNumber + 1
                            frm.Text = "Window " & CStr(m_ChildFormNumber)
                            frm.Show()
                        Case "Stocktake View"
                            frm = New frmStocktakeView
                            frm.TopLevel = False
                            frm.Parent = SplitContainer1.Panel2
                            m_ChildFormNumber = m_ChildFormNumber + 1
                            frm.Text = "Window " & CStr(m_ChildFormNumber)
                            frm.Show()
                        Case "Product List"
                            frm = New frmProductView
                            frm.TopLevel = False
                            frm.Parent = SplitContainer1.Panel2
                            m_ChildFormNumber = m_ChildFormNumber + 1
                            frm.Text = "Window " & CStr(m_ChildFormNumber)
                            frm.Show()
                    End Select
                Case "Configuration"
                    Select Case e.Item.Key
                        Case "Application"
                        Case "Machine"
                    End Select

            End Select
        Catch ex As Exception
            MessageBox.Show("Error List Menu " & ex.Message)
        End Try
    End Sub
    Private Sub ImportProductsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportProductsToolStripMenuItem.Click
        For ii As Integer = 0 To m_ChildFormNumber - 1
            frm.Close()
            m_ChildFormNumber = 0
        Next
        frm = New frmImportView
        frm.TopLevel = False
        frm.Parent = SplitContainer1.Panel2
        m_ChildFormNumber = m_ChildFormNumber + 1
        frm.Text = "Window " & CStr(m_ChildFormNumber)
        frm.Show()
    End Sub
    Private Sub CreateUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateUserToolStripMenuItem.Click
        Dim ConPassword, UsedPassword As String
        ' Input is lowercased and compared case-sensitively, so only a lowercase stored password
        ' can match. Cancelling returns an empty string, which does nothing.
        ConPassword = LCase(InputBox("Enter Configuration Password", "Configuration Password", "Password"))
        UsedPassword = clspConfiguration.GetValue("Password")
        If Not String.IsNullOrEmpty(ConPassword) Then
            If UsedPassword = ConPassword Then
                Dim frm As New frmUser
                frm.Text = "Add / Edit User"
                frm.ShowDialog()
            Else
                MessageBox.Show("Invalid password...")
            End If
        End If
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every Resize. The child's state is toggled to force a redraw. Errors are swallowed,
    ''' including when no child form exists yet.
    ''' </summary>
    Private Sub frmMainMenu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Me.WindowState = FormWindowState.Normal Then Me.CenterToScreen()
            frm.WindowState = FormWindowState.Normal
            Application.DoEvents()
            frm.WindowState = FormWindowState.Maximized
            Application.DoEvents()
            frm.Refresh()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub PrintersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintersToolStripMenuItem.Click
        Dim objBartender As New clsBartender
        ' The worker reads this path on its next pass.
        g_strCartonLabel = objBartender.FindLabelPath("Select Label", "", "CartonLabel")
    End Sub
    Private Sub LogOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffToolStripMenuItem.Click
        Dim frm As New frmLogin(True)
        frm.ShowDialog()
        ' The login dialog may change g_strUser.
        lblUser.Text = "User : " & g_strUser
    End Sub

    Private Sub SetPrintingStationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetPrintingStationToolStripMenuItem.Click
        ' The current state is read from the menu text, so these strings must stay identical to
        ' those set in Load.
        If SetPrintingStationToolStripMenuItem.Text = "Disable As Printing Station" Then
            g_blnPrintingStation = "False"
            clsAppConfigSettings.WriteSetting("Printing Station", g_blnPrintingStation)
            SetPrintingStationToolStripMenuItem.Text = "Set As Printing Station"
            lblPrintingStation.Text = "User Station"
            bgPrintLabel_Stop()
        Else
            g_blnPrintingStation = "True"
            clsAppConfigSettings.WriteSetting("Printing Station", g_blnPrintingStation)
            SetPrintingStationToolStripMenuItem.Text = "Disable As Printing Station"
            lblPrintingStation.Text = "Printing Station"
            bgPrintLabel_Start()
        End If
        Application.DoEvents()
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled.
    ''' </summary>
    Friend Function GetImportFile() As String
        Dim fd As New OpenFileDialog
        GetImportFile = ""
        fd.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        fd.FilterIndex = 1
        fd.RestoreDirectory = True
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            GetImportFile = fd.FileName
        End If
    End Function

End Class
