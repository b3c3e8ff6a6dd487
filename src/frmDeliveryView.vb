Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Public Class frmDeliveryView
#Region "Function for populating grid"
    Private Sub Populate_dg()
        Dim ds As DataSet
        ' CDate runs on both picker values even when date search is off, so the pickers must
        ' already hold dates when this is called.
        ds = clspDelivery.GetDataSet(txtConnoteNumber.Text, txtOrderNumber.Text, chkSearchDate.Checked, CDate(dtDateFrom.Value), CDate(dtDateTo.Value))
        dg.DataSource = ds
        dg.DataBind()
    End Sub

#End Region

#Region "Delivery InitializeLayout"

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        dg.DisplayLayout.Bands(0).PerformAutoResizeColumns(False, PerformAutoSizeType.None)
        ' Columns are looked up by name in the first band, so the data set's first table must have
        ' these column names.
        dg.DisplayLayout.Bands(0).Columns("DeliveryID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("UserName").Header.Caption = "Scanned By"
        ' Disabled cells keep the grid read-only even though the designer sets AllowUpdate to
        ' True.
        dg.DisplayLayout.Bands(0).Columns("UserName").CellActivation = Activation.Disabled
        dg.DisplayLayout.Bands(0).Columns("UserName").Width = 150
        dg.DisplayLayout.Bands(0).Columns("DeliveryCreatedDate").Header.Caption = "Date"
        dg.DisplayLayout.Bands(0).Columns("DeliveryCreatedDate").CellActivation = Activation.Disabled
        dg.DisplayLayout.Bands(0).Columns("DeliveryCreatedDate").Width = 300
        dg.DisplayLayout.Bands(0).Columns("DeliveryConNumber").Header.Caption = "Con Note Number"
        dg.DisplayLayout.Bands(0).Columns("DeliveryConNumber").CellActivation = Activation.Disabled
        dg.DisplayLayout.Bands(0).Columns("DeliveryConNumber").Width = 300
        dg.DisplayLayout.Bands(0).Columns("DeliveryOrderNumber").Header.Caption = "Order Number"
        dg.DisplayLayout.Bands(0).Columns("DeliveryOrderNumber").CellActivation = Activation.Disabled
        dg.DisplayLayout.Bands(0).Columns("DeliveryOrderNumber").Width = 300
    End Sub
#End Region


#Region "Form Load"

    Private Sub frmDeliveryView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplitContainer1.SplitterDistance = 120
        ' Setting Checked to False may not raise CheckStateChanged if it is already False, so the
        ' pickers are disabled directly below.
        chkSearchDate.Checked = False
        dtDateFrom.Enabled = False
        dtDateTo.Enabled = False
        ' These values must be set before Populate_dg, which converts them with CDate.
        dtDateFrom.Value = Now
        dtDateTo.Value = Now
        Populate_dg()
    End Sub
#End Region

#Region "Search"
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Populate_dg()
    End Sub
#End Region

#Region "Chk State Changing"
    ''' <summary>
    ''' This only enables the pickers. Populate_dg sends chkSearchDate.Checked with the query, not
    ''' the pickers' enabled state.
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
#End Region

#Region "Buttin Export Excel click"
    Private Sub btnExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click

        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Title = "Save File Dialog"
        saveFileDialog1.Filter = "Excel files (*.xls)|*.xls|Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects the .xlsx filter.
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        Dim filename As String
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            filename = saveFileDialog1.FileName
            UltraGridExcelExporter1.Export(dg, filename, If(Workbook.GetWorkbookFormat(filename), WorkbookFormat.Excel97To2003))
        End If
    End Sub
#End Region

End Class
