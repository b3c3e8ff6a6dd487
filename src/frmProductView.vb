Public Class frmProductView


    Private Sub Populate_dg()
        Dim Orderby As String = "ProductCategory, ProductDescription"
        Dim ds As DataSet
        Dim params(4) As System.Data.SqlClient.SqlParameter
        ' Each text filter is wrapped in % on both sides, so typing "AB" sends "%AB%" and an empty
        ' box sends "%%".
        params(0) = New System.Data.SqlClient.SqlParameter("@ProductCode", "%" & Me.txtBarcode.Text & "%")
        params(1) = New System.Data.SqlClient.SqlParameter("@ProductName", "%" & Me.txtName.Text & "%")
        ' The box labelled "Product :" feeds the description filter, not the product code; the
        ' barcode box below feeds @ProductCode.
        params(2) = New System.Data.SqlClient.SqlParameter("@ProductDescription", "%" & Me.txtProductNumber.Text & "%")
        params(3) = New System.Data.SqlClient.SqlParameter("@ProductCategory", "%" & Me.txtCategory.Text & "%")
        ' The active flag goes through as a plain Boolean, not a pattern, so the checkbox state
        ' always narrows the result.
        params(4) = New System.Data.SqlClient.SqlParameter("@ProductIsActive", Me.chkIsActive.Checked)

        ds = clspProduct.GetDataSetLikeSort(Orderby, params)
        dg.DataSource = ds
        dg.DataBind()

        ' The grid is rebound to a new DataSet on every search, so the pop-up edit form is
        ' attached to band 0 again after each bind.
        dg.DisplayLayout.Bands(0).RowEditTemplate = Me.dgEdit

    End Sub
    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        Me.dg.DisplayLayout.BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)
        Me.dg.DisplayLayout.Bands(0).PerformAutoResizeColumns(False, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.None)
        Me.dg.DisplayLayout.AddNewBox.Prompt = ""
        Me.dg.DisplayLayout.AddNewBox.ButtonStyle = CType(5, Infragistics.Win.UIElementButtonStyle)
        Me.dg.DisplayLayout.AddNewBox.Style = Infragistics.Win.UltraWinGrid.AddNewBoxStyle.Compact
        Me.dg.DisplayLayout.Bands(0).AddButtonCaption = "New Product"
        Me.dg.DisplayLayout.Bands(0).AddButtonToolTipText = "Click to add a new record."
        Try
            ' There may be no second band; the index then throws, and the empty Catch lets the
            ' rest of the layout still run.
            Me.dg.DisplayLayout.Bands(1).AddButtonCaption = ""
            Me.dg.DisplayLayout.Bands(1).Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Catch ex As Exception

        End Try
        '
        'ProductID
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductID").Hidden = True
        '
        'ProductCode
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCode").Header.Caption = "Barcode"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCode").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCode").Width = 200
        '
        'ProductName
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductName").Header.Caption = "Name"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductName").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductName").Width = 250
        '
        'ProductDescription
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductDescription").Header.Caption = "Description"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductDescription").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductDescription").Width = 400
        '
        'ProductCategory
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCategory").Header.Caption = "Category"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCategory").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCategory").Width = 250
        '
        'ProductIsSerial
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsSerial").Header.Caption = "Serial"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsSerial").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsSerial").Width = 150
        ' New rows start as not serial and active, matching the defaults the OK handler then reads
        ' back from the proxies.
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsSerial").DefaultCellValue = False
        '
        'ProductIsActive
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsActive").Header.Caption = "Is Active"
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsActive").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsActive").Width = 150
        Me.dg.DisplayLayout.Bands(0).Columns("ProductIsActive").DefaultCellValue = True
        '
        'ProductCreated
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductCreated").Hidden = True
        '
        'ProductModified
        '
        Me.dg.DisplayLayout.Bands(0).Columns("ProductModified").Hidden = True
    End Sub
    Private Sub btnTemplateCancel_Click(sender As Object, e As EventArgs) Handles btnTemplateCancel.Click
        ' Passing False discards the edits made in the pop-up form.
        Me.dgEdit.Close(False)
    End Sub
    Private Sub btnTemplateOk_Click(sender As Object, e As EventArgs) Handles btnTemplateOk.Click

        Dim ProductID As Guid
        Dim ProductCode As String
        Dim ProductName As String
        Dim ProductDescription As String
        Dim ProductCategory As String
        Dim ProductIsSerial As Boolean
        Dim ProductIsActive As Boolean

        ProductCode = Me.ugcpProductCode.Text
        ProductName = Me.ugcpProductName.Text
        ProductDescription = Me.ugcpProductDescription.Text
        ProductCategory = Me.ugcpProductCategory.Text
        ' These Text values are converted implicitly to Boolean, so they must read as "True" or
        ' "False"; any other text throws before the Try is reached.
        ProductIsSerial = Me.ugcpProductIsSerial.Text
        ProductIsActive = Me.ugcpProductIsActive.Text

        Try
            If String.IsNullOrEmpty(Me.ugcpProductCode.Text) Then
                MessageBox.Show("Product code can not be blank...", "Product code is blank", MessageBoxButtons.OK)
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.ugcpProductName.Text) Then
                MessageBox.Show("Prodcut name  can not be blank...", "Product name is blank", MessageBoxButtons.OK)
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.ugcpProductDescription.Text) Then
                MessageBox.Show("Product description can not be blank...", "Product description is blank", MessageBoxButtons.OK)
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.ugcpProductCategory.Text) Then
                MessageBox.Show("Prodcut category  can not be blank...", "Product category is blank", MessageBoxButtons.OK)
                Exit Sub
            End If

            ' A blank ProductID marks a row added through the new-row button; a filled one is an
            ' existing product to update.
            If String.IsNullOrEmpty(Me.ugcpProductID.Text) Then
                ProductID = Guid.NewGuid()
                ' Both timestamp arguments take the current local time. The row takes the ID only
                ' once it is stored, so that OK after a failed insert inserts again.
                clspProduct.Insert(ProductID, ProductCode, ProductName, ProductDescription, ProductCategory, ProductIsSerial, ProductIsActive, Now(), Now)
                Me.dg.ActiveRow.Cells("ProductID").Value = ProductID
                Me.ugcpProductID.Update()
            Else
                ProductID = New Guid(Me.ugcpProductID.Text)
                clspProduct.Update(ProductID, ProductCode, ProductName, ProductDescription, ProductCategory, ProductIsSerial, ProductIsActive, Now(), Now)
            End If
            ' The form is committed and closed only after the save call returns; an exception is
            ' shown and leaves the form open with the user's edits.
            Me.dgEdit.Close(True)

        Catch ex As Exception
            MessageBox.Show("Save Product - " & ex.Message)
        End Try
    End Sub
    Private Sub frmProductView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.SplitContainer1.SplitterDistance = 120
        ' The first load uses the designer defaults, so only the active-flag filter is set.
        Populate_dg()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Populate_dg()
    End Sub

    Private Sub chkIsActive_CheckStateChanged(sender As Object, e As EventArgs) Handles chkIsActive.CheckStateChanged
        ' Every toggle of the checkbox re-runs the query immediately, without waiting for the
        ' Search button.
        Populate_dg()
    End Sub
    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Title = "Save File Dialog"
        saveFileDialog1.Filter = "Excel files (*.xls)|*.xls|Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects the .xlsx entry.
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim filenameFull As String = saveFileDialog1.FileName
            Me.UltraGridExcelExporter1.Export(Me.dg, filenameFull, If(Infragistics.Documents.Excel.Workbook.GetWorkbookFormat(filenameFull), Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003))
        End If

    End Sub

End Class
