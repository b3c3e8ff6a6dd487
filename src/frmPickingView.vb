Imports Infragistics.Win.UltraWinGrid

Public Class frmPickingView

    Private Sub Populate_dg()
        ' The date range is passed whether or not the filter is on; the checkbox state travels
        ' with it as the Boolean argument.
        Dim ds As DataSet = clspPicking.GetDataSetOrderGroup(txtOrderNumber.Text, txtProductNumber.Text, txtSerialNumber.Text, chkSearchDate.Checked, CDate(dtDateFrom.Value), CDate(dtDateTo.Value))
        dg.DataSource = ds
        dg.DataBind()
        ' Clearing ActiveRow leaves no row selected after each search.
        dg.ActiveRow = Nothing
    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' These column keys must match the column names returned by clspPicking.GetDataSetOrderGroup.
        dg.DisplayLayout.Bands.Item(0).PerformAutoResizeColumns(False, PerformAutoSizeType.None)
        ' Hidden columns are left out of the Excel export, which writes only visible columns under
        ' their captions. The sheet's headers therefore read "Picked By", "Order Number" and so
        ' on, with no ID columns.
        dg.DisplayLayout.Bands.Item(0).Columns("PickingID").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").Header.Caption = "Picked By"
        ' Every shown column is set NoEdit, so the grid is read-only.
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("PickingOrderNumber").Header.Caption = "Order Number"
        dg.DisplayLayout.Bands.Item(0).Columns("PickingOrderNumber").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("PickingOrderNumber").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("PickingProductNumber").Header.Caption = "Product Number"
        dg.DisplayLayout.Bands.Item(0).Columns("PickingProductNumber").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("PickingProductNumber").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("PickingSerialNumber").Header.Caption = "Serial Number"
        dg.DisplayLayout.Bands.Item(0).Columns("PickingSerialNumber").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("PickingSerialNumber").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("PickingQuantity").Header.Caption = "Quantity"
        dg.DisplayLayout.Bands.Item(0).Columns("PickingQuantity").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("PickingQuantity").Width = 150
        ' The quantity is right-aligned so that numbers line up by digit.
        dg.DisplayLayout.Bands.Item(0).Columns("PickingQuantity").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        dg.DisplayLayout.Bands.Item(0).Columns("PickingCreatedDate").Header.Caption = "Date"
        dg.DisplayLayout.Bands.Item(0).Columns("PickingCreatedDate").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("PickingCreatedDate").Width = 200
        dg.DisplayLayout.Bands.Item(0).Columns("PickingModifiedDate").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("UserID").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("PickingGroupID").Hidden = True
    End Sub

    Private Sub frmPickingView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This gives the search panel a fixed height of 120 pixels above the grid.
        SplitContainer1.SplitterDistance = 120
        ' Setting Checked to False raises no CheckStateChanged when it is already False, so the
        ' pickers are disabled explicitly as well.
        chkSearchDate.Checked = False
        dtDateFrom.Enabled = False
        dtDateTo.Enabled = False
        dtDateFrom.Value = Now
        dtDateTo.Value = Now
        ' The first search runs with the date filter off.
        Populate_dg()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Populate_dg()
    End Sub

    Private Sub chkSearchDate_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchDate.CheckStateChanged
        ' The date pickers are editable only while the date filter is on.
        dtDateFrom.Enabled = chkSearchDate.Checked
        dtDateTo.Enabled = chkSearchDate.Checked
    End Sub

    Private Sub btnExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Filter = "Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' GetWorkbookFormat returns Nothing for any extension other than .xls or .xlsx, and If
            ' then falls back to the 97-2003 format. For example, "picks.xlsx" is written as an
            ' .xlsx workbook, while "picks.csv", saved through All files, becomes a binary 97-2003
            ' workbook with that name.
            UltraGridExcelExporter1.Export(dg, saveFileDialog1.FileName, If(Infragistics.Documents.Excel.Workbook.GetWorkbookFormat(saveFileDialog1.FileName), Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003))
        End If
    End Sub

End Class
