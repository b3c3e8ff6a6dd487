Imports System.Data.SqlClient

Public Class frmImportView

    ''' <summary>
    ''' Imports a CSV file whose first line names the columns ProductCode, ProductName,
    ''' ProductDescription, ProductCategory and ProductIsSerial. An active product with the same
    ''' code is updated, any other line is inserted as an active product.
    ''' </summary>
    Friend Sub ImportFile(ByVal strFile As String)
        ' The cast assumes this view is hosted inside frmMainMenu, whose progress bar and
        ' instruction label report the import's progress.
        Dim frmMain As frmMainMenu = CType(ParentForm, frmMainMenu)
        Dim astrLines() As String = IO.File.ReadAllLines(strFile)
        ' Header names are matched exactly as written, without trimming or case folding. A header
        ' that lacks one of the five names makes IndexOf return -1, and the row lookups below then
        ' throw.
        Dim lstHeader As New List(Of String)(astrLines(0).Split(","c))
        Dim intAdded, intUpdated As Integer
        ' One progress step per line after the header. For example, a header plus 10 lines gives
        ' Maximum 10, and ii runs from 1 to 10.
        frmMain.pbImport.Maximum = astrLines.Length - 1
        frmMain.pbImport.Value = 0
        frmMain.pbImport.Visible = True
        frmMain.lblnstruction.Visible = True
        For ii As Integer = 1 To astrLines.Length - 1
            ' Blank lines still use up a progress step but count as neither added nor updated.
            If astrLines(ii).Trim = "" Then Continue For
            ' This is a plain comma split with no quote handling, so a value that contains a comma
            ' shifts every later field.
            Dim astrValues() As String = astrLines(ii).Split(","c)
            Dim strCode As String = astrValues(lstHeader.IndexOf("ProductCode")).Trim
            Dim strName As String = astrValues(lstHeader.IndexOf("ProductName")).Trim
            Dim strDescription As String = astrValues(lstHeader.IndexOf("ProductDescription")).Trim
            Dim strCategory As String = astrValues(lstHeader.IndexOf("ProductCategory")).Trim
            ' CBool accepts "True" or "False" in any case, or numeric text. Any other text throws
            ' and ends the import part-way.
            Dim blnIsSerial As Boolean = CBool(astrValues(lstHeader.IndexOf("ProductIsSerial")).Trim)
            frmMain.lblnstruction.Text = "Importing " & strCode & " (" & ii & " of " & (astrLines.Length - 1) & ")"
            Dim guidProductID As Guid = clspProduct.GetProductIDByBarcode(strCode)
            If guidProductID = Guid.Empty Then
                clspProduct.Insert(strCode, strName, strDescription, strCategory, blnIsSerial, True, Now, Now)
                intAdded += 1
            Else
                ' Only the name, description, category, serial flag and modified date change; the
                ' code and active flag stay as they are.
                clspProduct.Update(guidProductID, New SqlParameter("@ProductName", strName), New SqlParameter("@ProductDescription", strDescription), New SqlParameter("@ProductCategory", strCategory), New SqlParameter("@ProductIsSerial", blnIsSerial), New SqlParameter("@ProductModified", Now))
                intUpdated += 1
            End If
            frmMain.pbImport.Value = ii
            ' This lets the progress bar and label repaint while the loop holds the UI thread.
            Application.DoEvents()
        Next
        frmMain.pbImport.Visible = False
        frmMain.lblnstruction.Visible = False
        lblResult.Text = intAdded & " products added, " & intUpdated & " updated"
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim strFile As String = CType(ParentForm, frmMainMenu).GetImportFile()
        ' An empty string means no file was chosen, so nothing is imported.
        If strFile <> "" Then ImportFile(strFile)
    End Sub

End Class
