Public Class frmRestartScreen

  Private WithEvents trm As System.Windows.Forms.Timer
  Dim intProgress As Integer
  Private Sub frmRestartScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ProgressBar1.Minimum = 0
    ProgressBar1.Maximum = 100
    ProgressBar1.Step = 1
    intProgress = 0
    lblmsg.Text = "Program will restart in 10 seconds"
    trm = New Windows.Forms.Timer()
    ' Ten ticks a second against a maximum of 100 steps gives the ten second countdown.
    trm.Interval = 100
    trm.Enabled = True

  End Sub

  Private Sub trm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trm.Tick
    trm.Enabled = False
    intProgress += 1

    ProgressBar1.PerformStep()
    ' Every tenth tick is one second, so tick 30 shows 7 seconds left.
    Select Case intProgress
      Case 10
        lblmsg.Text = "Program will restart in " & 9 & " seconds"
      Case 20
        lblmsg.Text = "Program will restart in " & 8 & " seconds"
      Case 30
        lblmsg.Text = "Program will restart in " & 7 & " seconds"
      Case 40
        lblmsg.Text = "Program will restart in " & 6 & " seconds"
      Case 50
        lblmsg.Text = "Program will restart in " & 5 & " seconds"
      Case 60
        lblmsg.Text = "Program will restart in " & 4 & " seconds"
      Case 70
        lblmsg.Text = "Program will restart in " & 3 & " seconds"
      Case 80
        lblmsg.Text = "Program will restart in " & 2 & " seconds"
      Case 90
        lblmsg.Text = "Program will restart in " & 1 & " seconds"
      Case 100
        lblmsg.Text = "Program will restart in " & 0 & " seconds"
    End Select

    ' Restart comes on the tick after the bar is full, about 10.1 seconds in.
    If intProgress >= 101 Then
      Application.Restart()
    End If
    trm.Enabled = True
  End Sub

  Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
    Application.Restart()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Escape also lands here through CancelButton; stopping the timer keeps a later tick from
    ' restarting.
    If trm IsNot Nothing Then
      trm.Enabled = False
    End If
    Me.Close()
  End Sub
End Class
