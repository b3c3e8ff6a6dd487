' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' The grid's Excel exporter: writes the grid as shown (visible columns under their captions, rows
' in their order) into a workbook of the format asked for, the binary Excel 97-2003 format unless
' told otherwise: an .xlsx workbook through MiniExcel, an Excel 97-2003 one through NPOI.
Imports Infragistics.Documents.Excel

Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Class UltraGridExcelExporter
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String)
            Export(grid, fileName, WorkbookFormat.Excel97To2003)
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String, workbookFormat As WorkbookFormat)
            Dim table As DataTable = grid.ShownTable()
            If workbookFormat = WorkbookFormat.Excel2007 Then
                MiniExcelLibs.MiniExcel.SaveAs(fileName, table, excelType:=MiniExcelLibs.ExcelType.XLSX, overwriteFile:=True)
                Return
            End If
            Dim workbook As New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sheet As NPOI.SS.UserModel.ISheet = workbook.CreateSheet("Sheet1")
            Dim header As NPOI.SS.UserModel.IRow = sheet.CreateRow(0)
            For ii As Integer = 0 To table.Columns.Count - 1
                header.CreateCell(ii).SetCellValue(table.Columns(ii).ColumnName)
            Next
            For jj As Integer = 0 To table.Rows.Count - 1
                Dim row As NPOI.SS.UserModel.IRow = sheet.CreateRow(jj + 1)
                For ii As Integer = 0 To table.Columns.Count - 1
                    row.CreateCell(ii).SetCellValue(Convert.ToString(table.Rows(jj)(ii)))
                Next
            Next
            Using stream As New IO.FileStream(fileName, IO.FileMode.Create)
                workbook.Write(stream)
            End Using
        End Sub
    End Class

End Namespace
