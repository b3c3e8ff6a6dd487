Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient

Public Class frmStocktakeView

    Private Sub Populate_dg()
        Dim ds As DataSet
        ' Both dates are read on every call, even while the date filter is off, so the pickers
        ' must always hold a value. Load sets them to Now for that reason.
        ds = clspStocktake.GetDataSet(txtLocation.Text, txtProductNumber.Text, txtSerialNumber.Text, chkSearchDate.Checked, CDate(dtDateFrom.Value), CDate(dtDateTo.Value))
        dg.DataSource = ds
        dg.DataBind()
        ' Clears the active row after rebinding, so no record appears selected.
        dg.ActiveRow = Nothing
    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' These column keys must match the column names returned by clspStocktake.GetDataSet.
        dg.DisplayLayout.Bands.Item(0).PerformAutoResizeColumns(False, PerformAutoSizeType.None)
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeID").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").Header.Caption = "Stocktake By"
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("UserName").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeLocation").Header.Caption = "Location"
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeLocation").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeLocation").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeProductNumber").Header.Caption = "Product Number"
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeProductNumber").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeProductNumber").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeSerialNumber").Header.Caption = "Serial Number"
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeSerialNumber").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeSerialNumber").Width = 300
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeQuantity").Header.Caption = "Quantity"
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeQuantity").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeQuantity").Width = 150
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeQuantity").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeCreatedDate").Header.Caption = "Date"
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeCreatedDate").CellActivation = Activation.NoEdit
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeCreatedDate").Width = 200
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeModifiedDate").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("UserID").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeGroupID").Hidden = True
        dg.DisplayLayout.Bands.Item(0).Columns("StocktakeIsActive").Hidden = True
    End Sub

    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow
        ' A row with an empty serial number is drawn in blue in every cell.
        If String.IsNullOrEmpty(CStr(e.Row.Cells("StocktakeSerialNumber").Value)) Then
            e.Row.CellAppearance.ForeColor = Color.Blue
        End If
    End Sub

    Private Sub frmStocktakeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This overrides the designer value of 121.
        SplitContainer1.SplitterDistance = 120
        ' Checked may already be False, so CheckStateChanged might not fire. The pickers are
        ' therefore disabled directly below.
        chkSearchDate.Checked = False
        dtDateFrom.Enabled = False
        dtDateTo.Enabled = False
        dtDateFrom.Value = Now
        dtDateTo.Value = Now
        ' The first load runs with empty text filters and the date filter off.
        Populate_dg()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Populate_dg()
    End Sub

    ''' <summary>
    ''' The date pickers are enabled only while the date filter is checked.
    ''' </summary>
    Private Sub chkSearchDate_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchDate.CheckStateChanged
        If chkSearchDate.Checked Then
            dtDateFrom.Enabled = True
            dtDateTo.Enabled = True
        Else
            dtDateFrom.Enabled = False
            dtDateTo.Enabled = False
        End If
    End Sub

    Private Sub btnExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click

        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Title = "Save File Dialog"
        saveFileDialog1.Filter = "Excel files (*.xls)|*.xls|Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 selects the .xlsx entry.
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim strFilePath As String = saveFileDialog1.FileName
            ' Nothing is written if the dialog is cancelled.
            UltraGridExcelExporter1.Export(dg, strFilePath, If(Infragistics.Documents.Excel.Workbook.GetWorkbookFormat(strFilePath), Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003))
        End If

    End Sub

End Class
