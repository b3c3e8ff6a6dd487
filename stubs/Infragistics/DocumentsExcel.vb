' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Documents.Excel: frmDeliveryView imports this namespace but uses nothing of it; a
' namespace exists only through a type, so this one empty type is all there is.
Namespace Infragistics.Documents.Excel

    Public NotInheritable Class Workbook
        Private Sub New()
        End Sub
    End Class

End Namespace
