''' <summary>
''' Lists users from clspUser in an Infragistics grid and lets them be added or edited through a row
''' edit template. Loading the form binds the data set, and the InitializeLayout handler then shapes
''' band 0 and hides the key column. The template's OK button checks the fields, writes through
''' clspUser.Insert or Update, and then commits the template. A row counts as new only when its
''' UserID text is blank, and a newly inserted row gets its generated key written back into the
''' grid.
''' </summary>
Public Class frmUser

#Region "variables"
#End Region

#Region "functions"

    ''' <summary>
    ''' Binds the whole data set returned by clspUser, then attaches dgEdit so that editing a
    ''' top-band row opens the template instead of editing the cells in place.
    ''' </summary>
    Private Sub Populate_User()
        Dim ds As DataSet
        ds = clspUser.GetDataSet

        dg.DataSource = ds
        dg.DataBind()
        dg.DisplayLayout.Bands(0).RowEditTemplate = dgEdit
    End Sub
#End Region

#Region "grid formatting"

    Private Sub dg_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        dg.DisplayLayout.Bands(0).PerformAutoResizeColumns(False, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.None)
        dg.DisplayLayout.AddNewBox.Prompt = ""
        dg.DisplayLayout.AddNewBox.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        dg.DisplayLayout.AddNewBox.Style = Infragistics.Win.UltraWinGrid.AddNewBoxStyle.Compact
        dg.DisplayLayout.Bands(0).AddButtonCaption = "New User"
        dg.DisplayLayout.Bands(0).AddButtonToolTipText = "Click to add a new record."

        ' When the bound data has no second band, reading Bands(1) throws, and the empty Catch
        ' lets the rest of the layout run.
        Try
            dg.DisplayLayout.Bands(1).AddButtonCaption = ""
            dg.DisplayLayout.Bands(1).Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Catch ex As Exception

        End Try

        dg.DisplayLayout.Bands(0).Columns("UserID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("UserName").Header.Caption = "Name"
        dg.DisplayLayout.Bands(0).Columns("UserName").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        dg.DisplayLayout.Bands(0).Columns("UserName").Width = 150
        dg.DisplayLayout.Bands(0).Columns("UserPassword").Header.Caption = "Password"
        dg.DisplayLayout.Bands(0).Columns("UserPassword").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        dg.DisplayLayout.Bands(0).Columns("UserPassword").Width = 150
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").Header.Caption = "Is Active"
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").Width = 150
        ' New rows start active unless the user clears the box.
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").DefaultCellValue = True

    End Sub

#End Region

#Region "dgEdit events"

    Private Sub btnTemplateCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateCancel.Click
        dgEdit.Close(False)
    End Sub

    Private Sub btnTemplateOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateOk.Click

        Dim UserID As Guid = Nothing
        Dim user As String

        Dim pswd As String

        Dim isactive As Boolean

        user = ugcpUserName.Text
        pswd = ugcpUserPassword.Text
        isactive = ugcpUserIsActive.Text

        Try
            ' A blank name or password stops the save with the template still open, so nothing is
            ' written.
            If String.IsNullOrEmpty(ugcpUserName.Text) Then
                MessageBox.Show("User name can not be blank...", "User Name is blank", MessageBoxButtons.OK)
                Exit Sub
            End If
            If String.IsNullOrEmpty(ugcpUserPassword.Text) Then
                MessageBox.Show("User password can not be blank...", "User password is blank", MessageBoxButtons.OK)
                Exit Sub
            End If

            ' A blank key marks a row added through the New User button, while existing rows carry
            ' the key loaded from the data set.
            If String.IsNullOrEmpty(ugcpUserID.Text) Then

                UserID = Guid.NewGuid

                clspUser.Insert(UserID, user, pswd, isactive)
                ' Writing the generated key into the active row makes a later edit of the same row
                ' take the Update branch.
                dg.ActiveRow.Cells("UserID").Value = UserID
                ugcpUserID.Update()

            Else
                UserID = New Guid(ugcpUserID.Text)

                clspUser.Update(UserID, user, pswd, isactive)
            End If

            ' Passing True keeps the template's values in the row, while the cancel button passes
            ' False to discard them.
            dgEdit.Close(True)

        Catch ex As Exception
            MessageBox.Show("Save User - " & ex.Message)
        End Try
    End Sub

#End Region

#Region "form events"

    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplitContainer1.SplitterDistance = 60
        Populate_User()
    End Sub

#End Region

#Region "form bottom buttons"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

End Class
