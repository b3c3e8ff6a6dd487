' Points the program's connection string at the SQL Server stand-in that tests/run.sh started.
' The forms share one display and one database, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestDatabase
    Sub Connect()
        mdlStartUp.g_strConnectionString = Environment.GetEnvironmentVariable("DRAVIRIX_CONNECTION")
    End Sub

    ' A connection string that reaches no server, for a save that fails.
    Public Const UnreachableDatabase As String = "Data Source=127.0.0.1,1;Initial Catalog=DraviRix;User ID=sa;Password=sa;Connect Timeout=2"

    ' A text that no other test uses, so that each test finds only its own rows.
    Function Unique(strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' The rows that a view's last search bound to its grid.
    Function Shown(dg As Infragistics.Win.UltraWinGrid.UltraGrid) As DataRowCollection
        Return CType(dg.DataSource, DataSet).Tables(0).Rows
    End Function

    ' The visible open form whose type name contains strName or whose title is strName.
    Function OpenForm(strName As String) As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso (f.GetType().Name.Contains(strName) OrElse f.Text = strName))
    End Function

    ' Closes the open message box and gives its text; Nothing while none is open.
    Function TakeMessage() As String
        Dim frm As Form = OpenForm("MessageBox")
        If frm Is Nothing Then Return Nothing
        TakeMessage = CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
        frm.Close()
    End Function

    ' The button with this text among a control's children, at any depth.
    Function FindButton(ctl As Control, strText As String) As Button
        For Each child As Control In ctl.Controls
            If TypeOf child Is Button AndAlso child.Text = strText Then Return CType(child, Button)
            FindButton = FindButton(child, strText)
            If FindButton IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    ' A step that types strFile into the file dialog titled strTitle and presses its strButton.
    Function ChooseFile(strTitle As String, strFile As String, strButton As String) As Func(Of Boolean)
        Return Function()
                   Dim frm As Form = OpenForm(strTitle)
                   If frm Is Nothing Then Return False
                   FindCombo(frm).Text = strFile
                   FindButton(frm, strButton).PerformClick()
                   Return True
               End Function
    End Function

    ' Presses a save button while no database can be reached and gives the message shown.
    Function SaveWithoutDatabase(btnSave As Button) As String
        mdlStartUp.g_strConnectionString = UnreachableDatabase
        Drive(Sub() btnSave.PerformClick(),
              Function()
                  SaveWithoutDatabase = TakeMessage()
                  Return SaveWithoutDatabase IsNot Nothing
              End Function)
        Connect()
    End Function

    ' The file dialog's file name box: its one editable combo box.
    Function FindCombo(ctl As Control) As ComboBox
        For Each child As Control In ctl.Controls
            If TypeOf child Is ComboBox AndAlso CType(child, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return CType(child, ComboBox)
            FindCombo = FindCombo(child)
            If FindCombo IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    ' Runs the steps in order on timers of the UI thread, so that they act inside the modal
    ' dialogs that blocking opens. Each step has its own timer, as a timer does not tick again
    ' while its own Tick runs. A step returns False while what it waits for is not there yet.
    ' If the waiting step finds nothing for 30 seconds, every form is closed so that blocking returns.
    Sub Drive(blocking As Action, ParamArray steps() As Func(Of Boolean))
        Dim intNext, intIdle As Integer
        Dim lstTimers As New List(Of Timer)
        For ii As Integer = 0 To steps.Length - 1
            Dim intStep As Integer = ii
            Dim tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     If intNext <> intStep Then Return
                                     intNext += 1
                                     If steps(intStep)() Then
                                         tmr.Stop()
                                         intIdle = 0
                                     Else
                                         intNext = intStep
                                         intIdle += 1
                                         If intIdle > 300 Then
                                             For Each frm As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                                                 frm.Close()
                                             Next
                                         End If
                                     End If
                                 End Sub
            tmr.Start()
            lstTimers.Add(tmr)
        Next
        Try
            blocking()
        Finally
            lstTimers.ForEach(Sub(tmr) tmr.Dispose())
        End Try
        Assert.Equal(steps.Length, intNext)
    End Sub

    Function Execute(strSQL As String, ParamArray aspParams() As SqlParameter) As Integer
        Using cn As New SqlConnection(mdlStartUp.g_strConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(strSQL, cn)
                cmd.Parameters.AddRange(aspParams)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function
End Module
