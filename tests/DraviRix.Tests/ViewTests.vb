''' <summary>
''' Checks the data views' search forms. Each test inserts rows with unique keys, sets the filter
''' controls, presses Search and reads the DataSet bound to the grid through Shown. Date filters are
''' tested at whole-day bounds, and the stocktake view's row colours are captured from the grid's
''' InitializeRow event. The tests also cover Excel export, the product template's blank-name and
''' failed-save paths, and a CSV import that both adds and updates products.
''' </summary>
Public Class ViewTests
    Private ReadOnly m_guidAdmin As Guid

    Public Sub New()
        Connect()
        ' Rows are inserted under the admin user's ID, found by logging in, so the views have a
        ' user name to show.
        m_guidAdmin = clspUser.GetID("admin", "admin")
    End Sub

    <Fact>
    Public Sub PickingViewFiltersByOrderAndWholeDays()
        Dim strOrder As String = Unique("ORD")
        ' Both times are 23:30, late in their day, so the searches below show that a range takes
        ' in the whole of its last day.
        clspPicking.Insert(strOrder & "A", "P1", "S1", 2, Today.AddDays(-3).AddHours(23.5), Now, m_guidAdmin, Nothing)
        clspPicking.Insert(strOrder & "B", "P2", "S2", 1, Today.AddHours(23.5), Now, m_guidAdmin, Nothing)
        Using frm As New frmPickingView
            frm.Show()
            ' The order text is only the prefix shared by both rows, so the search is expected to
            ' match partial values.
            frm.txtOrderNumber.Text = strOrder
            frm.btnSearch.PerformClick()
            Assert.Equal(2, Shown(frm.dg).Count)
            ' The view is expected to show the user's name for the stored UserID.
            Assert.Equal("admin", Shown(frm.dg)(0)("UserName"))
            frm.chkSearchDate.Checked = True
            frm.dtDateFrom.Value = Today.AddDays(-3)
            frm.dtDateTo.Value = Today.AddDays(-1)
            frm.btnSearch.PerformClick()
            Assert.Equal(strOrder & "A", Shown(frm.dg).Cast(Of DataRow).Single()("PickingOrderNumber"))
            frm.dtDateFrom.Value = Today
            ' B at 23:30 today is later than Now in most runs yet still found, so only the date
            ' part of the end bound counts.
            frm.dtDateTo.Value = Now
            frm.btnSearch.PerformClick()
            Assert.Equal(strOrder & "B", Shown(frm.dg).Cast(Of DataRow).Single()("PickingOrderNumber"))
            ' A fresh unique order number matches nothing, and the grid must come back empty
            ' rather than unfiltered.
            frm.txtOrderNumber.Text = Unique("NONE")
            frm.btnSearch.PerformClick()
            Assert.Empty(Shown(frm.dg))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewFiltersByConNoteAndDate()
        Dim strCon As String = Unique("CON")
        Dim strSQL As String = "INSERT INTO pDelivery (DeliveryID, DeliveryConNumber, DeliveryOrderNumber, DeliveryCreatedDate, UserID) VALUES (@ID, @Con, @Order, @Date, @User)"
        ' One delivery is ten days old and the other is from now, so the one-day range below keeps
        ' only the second.
        Execute(strSQL, New SqlParameter("@ID", Guid.NewGuid), New SqlParameter("@Con", strCon & "1"), New SqlParameter("@Order", "O1"), New SqlParameter("@Date", Today.AddDays(-10)), New SqlParameter("@User", m_guidAdmin))
        Execute(strSQL, New SqlParameter("@ID", Guid.NewGuid), New SqlParameter("@Con", strCon & "2"), New SqlParameter("@Order", "O2"), New SqlParameter("@Date", Now), New SqlParameter("@User", m_guidAdmin))
        Using frm As New frmDeliveryView
            frm.Show()
            frm.txtConnoteNumber.Text = strCon
            frm.btnSearch.PerformClick()
            Assert.Equal(2, Shown(frm.dg).Count)
            Assert.Equal("Scanned By", frm.dg.DisplayLayout.Bands(0).Columns("UserName").Header.Caption)
            Assert.True(frm.dg.DisplayLayout.Bands(0).Columns("DeliveryID").Hidden)
            frm.chkSearchDate.Checked = True
            frm.dtDateFrom.Value = Today.AddDays(-1)
            frm.dtDateTo.Value = Today
            frm.btnSearch.PerformClick()
            Assert.Equal(strCon & "2", Shown(frm.dg).Cast(Of DataRow).Single()("DeliveryConNumber"))
            ' Export Excel with the preselected .xlsx filter writes a workbook of that format.
            Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("delivery") & ".xlsx")
            ' Export opens a save dialog modally; ChooseFile fills in the file name and presses
            ' Save from a timer step.
            Drive(Sub() frm.btnExportExcel.PerformClick(), ChooseFile("Save File Dialog", strFile, "Save"))
            ' The workbook is read back using its header row, and its single data row must hold
            ' the filtered con note, so the export follows the current search.
            Assert.Equal(strCon & "2", MiniExcelLibs.MiniExcel.Query(strFile, useHeaderRow:=True).Cast(Of IDictionary(Of String, Object)).Single()("Con Note Number"))
        End Using
    End Sub

    <Fact>
    Public Sub StocktakeViewShowsActiveCountsAndDrawsThoseWithoutSerialBlue()
        Dim strLocation As String = Unique("LOC")
        ' P1 is five days old and has a serial, P2 is from today with an empty serial, and P3 has
        ' its last flag False and is the one the view must leave out.
        clspStocktake.Insert(strLocation, "P1", "S1", 5, Today.AddDays(-5), Now, m_guidAdmin, Nothing, True)
        clspStocktake.Insert(strLocation, "P2", "", 3, Now, Now, m_guidAdmin, Nothing, True)
        clspStocktake.Insert(strLocation, "P3", "S3", 1, Now, Now, m_guidAdmin, Nothing, False)
        Using frm As New frmStocktakeView
            Dim dctColours As New Dictionary(Of String, Color)
            ' The handler is attached before Show and Search, so it records the fore colour each
            ' row gets as the grid initializes it, keyed by product number.
            AddHandler frm.dg.InitializeRow, Sub(sender, e) dctColours(CStr(e.Row.Cells("StocktakeProductNumber").Value)) = e.Row.CellAppearance.ForeColor
            frm.Show()
            frm.txtLocation.Text = strLocation
            frm.btnSearch.PerformClick()
            Assert.Equal({"P1", "P2"}, Shown(frm.dg).Cast(Of DataRow).Select(Function(r) CStr(r("StocktakeProductNumber"))).ToArray())
            Assert.Equal(Color.Blue, dctColours("P2"))
            Assert.NotEqual(Color.Blue, dctColours("P1"))
            frm.chkSearchDate.Checked = True
            ' A range of today to today keeps P2 and drops P1, which is five days old.
            frm.dtDateFrom.Value = Today
            frm.dtDateTo.Value = Today
            frm.btnSearch.PerformClick()
            Assert.Equal("P2", Shown(frm.dg).Cast(Of DataRow).Single()("StocktakeProductNumber"))
        End Using
    End Sub

    <Fact>
    Public Sub ProductViewAddsThroughTheTemplateAndRefusesABlankName()
        Dim strCode As String = Unique("BC")
        ' This existing product shares the unique prefix, so the first search finds exactly one
        ' row.
        clspProduct.Insert(strCode & "X", "Other", "Box", "Cat", False, True, Now, Now)
        Dim strMessage As String = Nothing
        Dim strSaveError As String = Nothing
        Using frm As New frmProductView
            frm.Show()
            frm.txtBarcode.Text = strCode
            frm.btnSearch.PerformClick()
            Assert.Single(Shown(frm.dg))
            Drive(Sub() FindButton(frm.dg, "New Product").PerformClick(),
                  Function()
                      ' Code, description and category are filled but the name is not, so OK
                      ' should raise the blank-name message.
                      If Not frm.dgEdit.Visible Then Return False
                      frm.ugcpProductCode.Text = strCode & "N"
                      frm.ugcpProductDescription.Text = "Carton"
                      frm.ugcpProductCategory.Text = "Cat"
                      frm.btnTemplateOk.PerformClick()
                      Return True
                  End Function,
                  Function()
                      strMessage = TakeMessage()
                      Return strMessage IsNot Nothing
                  End Function,
                  Function()
                      frm.ugcpProductName.Text = "New"
                      ' With the name filled in, the first save fails without a database; the
                      ' second save, after the connection is restored, goes through.
                      strSaveError = SaveWithoutDatabase(frm.btnTemplateOk)
                      frm.btnTemplateOk.PerformClick()
                      Return True
                  End Function)
            Assert.Equal("Prodcut name  can not be blank...", strMessage)
            Assert.StartsWith("Save Product - ", strSaveError)
            ' The new row must already be in the grid without a new search, carrying the ID stored
            ' for its barcode.
            Dim drNew As DataRow = Shown(frm.dg).Cast(Of DataRow).Single(Function(r) CStr(r("ProductCode")) = strCode & "N")
            Assert.Equal(clspProduct.GetProductIDByBarcode(strCode & "N"), drNew("ProductID"))
            frm.btnSearch.PerformClick()
            Assert.Equal(2, Shown(frm.dg).Count)
        End Using
    End Sub

    <Fact>
    Public Sub ImportAddsNewProductsAndUpdatesTheOneWhoseBarcodeExists()
        Dim strCode As String = Unique("IMP")
        clspProduct.Insert(strCode & "1", "Old", "Old", "Old", False, True, Now, Now)
        Dim strFile As String = IO.Path.GetTempFileName()
        ' The first row reuses the inserted code and so counts as an update, while the other two
        ' are new, giving 2 added and 1 updated.
        IO.File.WriteAllLines(strFile, {"ProductCode,ProductName,ProductDescription,ProductCategory,ProductIsSerial",
                                        strCode & "1,New1,D1,C1,True", strCode & "2,New2,D2,C2,False", strCode & "3,New3,D3,C3,False"})
        Using frmMain As New frmMainMenu
            frmMain.Show()
            frmMain.ImportProductsToolStripMenuItem.PerformClick()
            ' The import view is hosted in the main menu's right split panel rather than in a
            ' window of its own.
            Dim frmImport As frmImportView = frmMain.SplitContainer1.Panel2.Controls.OfType(Of frmImportView).Single()
            ' Importing straight from the path needs no file dialog.
            frmImport.ImportFile(strFile)
            Assert.Equal("2 products added, 1 updated", frmImport.lblResult.Text)
            Assert.False(frmMain.pbImport.Visible)
        End Using
        ' The trailing percent sign makes the LIKE search match all three codes, which are
        ' expected back in code order.
        Dim dts As DataSet = clspProduct.GetDataSetLikeSort("ProductCode", New SqlParameter("@ProductCode", strCode & "%"))
        Assert.Equal({"New1", "New2", "New3"}, dts.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ProductName"))).ToArray())
        ' The first row's serial flag comes from the CSV's True, replacing the False it was
        ' inserted with.
        Assert.True(CBool(dts.Tables(0).Rows(0)("ProductIsSerial")))
    End Sub
End Class
