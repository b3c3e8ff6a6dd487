<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestartScreen
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestartScreen))
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
    Me.btnCancel = New System.Windows.Forms.Button
    Me.btnRestart = New System.Windows.Forms.Button
    Me.lblmsg = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(12, 12)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(500, 37)
    Me.ProgressBar1.TabIndex = 0
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(428, 55)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(84, 38)
    Me.btnCancel.TabIndex = 1
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnRestart
    '
    Me.btnRestart.Location = New System.Drawing.Point(338, 55)
    Me.btnRestart.Name = "btnRestart"
    Me.btnRestart.Size = New System.Drawing.Size(84, 38)
    Me.btnRestart.TabIndex = 2
    Me.btnRestart.Text = "Restart"
    Me.btnRestart.UseVisualStyleBackColor = True
    '
    'lblmsg
    '
    Me.lblmsg.AutoSize = True
    Me.lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblmsg.Location = New System.Drawing.Point(12, 60)
    Me.lblmsg.Name = "lblmsg"
    Me.lblmsg.Size = New System.Drawing.Size(193, 24)
    Me.lblmsg.TabIndex = 3
    Me.lblmsg.Text = "Program will restart in "
    '
    'frmRestartScreen
    '
    Me.AcceptButton = Me.btnRestart
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(524, 107)
    Me.ControlBox = False
    Me.Controls.Add(Me.lblmsg)
    Me.Controls.Add(Me.btnRestart)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.ProgressBar1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmRestartScreen"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Restarting Program ..."
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnRestart As System.Windows.Forms.Button
  Friend WithEvents lblmsg As System.Windows.Forms.Label
End Class
