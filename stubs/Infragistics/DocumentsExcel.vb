' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Documents.Excel: the two workbook formats and the choice of one by file extension,
' which the views hand to the grid's Excel exporter.
Namespace Infragistics.Documents.Excel

    Public Enum WorkbookFormat
        Excel97To2003
        Excel2007
    End Enum

    Public NotInheritable Class Workbook
        Private Sub New()
        End Sub

        ' The format that the file's extension names: .xls or .xlsx; Nothing for any other.
        Public Shared Function GetWorkbookFormat(fileName As String) As WorkbookFormat?
            Select Case IO.Path.GetExtension(fileName).ToLowerInvariant()
                Case ".xls"
                    Return WorkbookFormat.Excel97To2003
                Case ".xlsx"
                    Return WorkbookFormat.Excel2007
            End Select
            Return Nothing
        End Function
    End Class

End Namespace
