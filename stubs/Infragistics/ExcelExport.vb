' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' The grid's Excel exporter: writes the grid as shown (visible columns under their captions, rows
' in their order) into an .xlsx workbook through MiniExcel.
Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Class UltraGridExcelExporter
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String)
            MiniExcelLibs.MiniExcel.SaveAs(fileName, grid.ShownTable(), excelType:=MiniExcelLibs.ExcelType.XLSX, overwriteFile:=True)
        End Sub
    End Class

End Namespace
