Public Class frmLogin

    ''' <summary>
    ''' blnLogOff is True when File > Log Off opens the dialog over the main menu, where Cancel keeps
    ''' the user; at the start (False) Cancel ends the program, as Sub Main then runs no menu.
    ''' </summary>
    Public Sub New(ByVal blnLogOff As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If clspUser.GetID(txtUserName.Text, txtPassword.Text) = Guid.Empty Then
            MessageBox.Show("Invalid user name or password...")
        Else
            g_strUser = txtUserName.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

End Class
