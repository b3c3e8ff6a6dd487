Public Class frmConfigurationMachine

    Private Sub populate_dg()

    End Sub

    Private Sub frmConfigurationMachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load runs after InitializeComponent, so this 60 overrides the designer's splitter
        ' distance of 61.
        SplitContainer1.SplitterDistance = 60
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
