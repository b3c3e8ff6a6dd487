<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("pProduct", -1)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductCode")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductName")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductDescription")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductCategory")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductIsSerial")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductIsActive")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductCreated")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductModified")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductView))
        Me.dgEdit = New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate()
        Me.ugcpProductCategory = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductCategory = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductName = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductName = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductModified = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.ugcpProductCreated = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.ugcpProductIsActive = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductIsActive = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductIsSerial = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductIsSerial = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductDescription = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductDescription = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductCode = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblProductCode = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpProductID = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.btnTemplateOk = New Infragistics.Win.Misc.UltraButton()
        Me.btnTemplateCancel = New Infragistics.Win.Misc.UltraButton()
        Me.dg = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DspProductBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DspProduct = New DraviRix.dspProduct()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.chkIsActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtProductNumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBarcode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCategory = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.dgEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dgEdit.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DspProductBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DspProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgEdit
        '
        Me.dgEdit.AutoScroll = True
        Me.dgEdit.BandHierarchyLevel = 0
        Me.dgEdit.BandKey = "pProduct"
        Me.dgEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgEdit.ColumnData.AddRange(New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData() {New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductID", GetType(System.Guid), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductCode", GetType(String), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductDescription", GetType(String), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductIsSerial", GetType(Boolean), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductIsActive", GetType(Boolean), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductCreated", GetType(Date), "pProduct", 0), New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("ProductModified", GetType(Date), "pProduct", 0)})
        Me.dgEdit.Controls.Add(Me.ugcpProductCategory)
        Me.dgEdit.Controls.Add(Me.lblProductCategory)
        Me.dgEdit.Controls.Add(Me.ugcpProductName)
        Me.dgEdit.Controls.Add(Me.lblProductName)
        Me.dgEdit.Controls.Add(Me.ugcpProductModified)
        Me.dgEdit.Controls.Add(Me.ugcpProductCreated)
        Me.dgEdit.Controls.Add(Me.ugcpProductIsActive)
        Me.dgEdit.Controls.Add(Me.lblProductIsActive)
        Me.dgEdit.Controls.Add(Me.ugcpProductIsSerial)
        Me.dgEdit.Controls.Add(Me.lblProductIsSerial)
        Me.dgEdit.Controls.Add(Me.ugcpProductDescription)
        Me.dgEdit.Controls.Add(Me.lblProductDescription)
        Me.dgEdit.Controls.Add(Me.ugcpProductCode)
        Me.dgEdit.Controls.Add(Me.lblProductCode)
        Me.dgEdit.Controls.Add(Me.ugcpProductID)
        Me.dgEdit.Controls.Add(Me.btnTemplateOk)
        Me.dgEdit.Controls.Add(Me.btnTemplateCancel)
        Me.dgEdit.DialogSettings.AcceptButton = Me.btnTemplateOk
        Me.dgEdit.DialogSettings.CancelButton = Me.btnTemplateCancel
        Me.dgEdit.Location = New System.Drawing.Point(87, 69)
        Me.dgEdit.Name = "dgEdit"
        Me.dgEdit.Size = New System.Drawing.Size(609, 205)
        Me.dgEdit.TabIndex = 0
        Me.dgEdit.Visible = False
        '
        'ugcpProductCategory
        '
        Me.ugcpProductCategory.ColumnKey = "ProductCategory"
        Me.ugcpProductCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ugcpProductCategory.Location = New System.Drawing.Point(134, 97)
        Me.ugcpProductCategory.Name = "ugcpProductCategory"
        Me.ugcpProductCategory.Size = New System.Drawing.Size(434, 20)
        Me.ugcpProductCategory.TabIndex = 3
        Me.ugcpProductCategory.Text = "ProductCategory"
        '
        'lblProductCategory
        '
        Me.lblProductCategory.AutoSize = True
        Me.lblProductCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblProductCategory.Location = New System.Drawing.Point(51, 96)
        Me.lblProductCategory.Name = "lblProductCategory"
        Me.lblProductCategory.Size = New System.Drawing.Size(77, 21)
        Me.lblProductCategory.TabIndex = 18
        Me.lblProductCategory.Tag = "ProductCategory"
        Me.lblProductCategory.Text = "Category:"
        '
        'ugcpProductName
        '
        Me.ugcpProductName.ColumnKey = "ProductName"
        Me.ugcpProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ugcpProductName.Location = New System.Drawing.Point(135, 45)
        Me.ugcpProductName.Name = "ugcpProductName"
        Me.ugcpProductName.Size = New System.Drawing.Size(183, 20)
        Me.ugcpProductName.TabIndex = 1
        Me.ugcpProductName.Text = "ProductName"
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblProductName.Location = New System.Drawing.Point(75, 44)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(54, 21)
        Me.lblProductName.TabIndex = 16
        Me.lblProductName.Tag = "ProductName"
        Me.lblProductName.Text = "Name:"
        '
        'ugcpProductModified
        '
        Me.ugcpProductModified.ColumnKey = "ProductModified"
        Me.ugcpProductModified.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductModified.Location = New System.Drawing.Point(322, 44)
        Me.ugcpProductModified.Name = "ugcpProductModified"
        Me.ugcpProductModified.Size = New System.Drawing.Size(120, 20)
        Me.ugcpProductModified.TabIndex = 13
        Me.ugcpProductModified.Text = "ProductModified"
        Me.ugcpProductModified.Visible = False
        '
        'ugcpProductCreated
        '
        Me.ugcpProductCreated.ColumnKey = "ProductCreated"
        Me.ugcpProductCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductCreated.Location = New System.Drawing.Point(448, 45)
        Me.ugcpProductCreated.Name = "ugcpProductCreated"
        Me.ugcpProductCreated.Size = New System.Drawing.Size(120, 20)
        Me.ugcpProductCreated.TabIndex = 11
        Me.ugcpProductCreated.Text = "ProductCreated"
        Me.ugcpProductCreated.Visible = False
        '
        'ugcpProductIsActive
        '
        Me.ugcpProductIsActive.ColumnKey = "ProductIsActive"
        Me.ugcpProductIsActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductIsActive.Location = New System.Drawing.Point(135, 149)
        Me.ugcpProductIsActive.Name = "ugcpProductIsActive"
        Me.ugcpProductIsActive.Size = New System.Drawing.Size(184, 20)
        Me.ugcpProductIsActive.TabIndex = 5
        Me.ugcpProductIsActive.Text = "ProductIsActive"
        '
        'lblProductIsActive
        '
        Me.lblProductIsActive.AutoSize = True
        Me.lblProductIsActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductIsActive.Location = New System.Drawing.Point(56, 149)
        Me.lblProductIsActive.Name = "lblProductIsActive"
        Me.lblProductIsActive.Size = New System.Drawing.Size(73, 21)
        Me.lblProductIsActive.TabIndex = 8
        Me.lblProductIsActive.Tag = "ProductIsActive"
        Me.lblProductIsActive.Text = "Is Active:"
        '
        'ugcpProductIsSerial
        '
        Me.ugcpProductIsSerial.ColumnKey = "ProductIsSerial"
        Me.ugcpProductIsSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductIsSerial.Location = New System.Drawing.Point(134, 123)
        Me.ugcpProductIsSerial.Name = "ugcpProductIsSerial"
        Me.ugcpProductIsSerial.Size = New System.Drawing.Size(184, 20)
        Me.ugcpProductIsSerial.TabIndex = 4
        Me.ugcpProductIsSerial.Text = "ProductIsSerial"
        '
        'lblProductIsSerial
        '
        Me.lblProductIsSerial.AutoSize = True
        Me.lblProductIsSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductIsSerial.Location = New System.Drawing.Point(58, 123)
        Me.lblProductIsSerial.Name = "lblProductIsSerial"
        Me.lblProductIsSerial.Size = New System.Drawing.Size(70, 21)
        Me.lblProductIsSerial.TabIndex = 6
        Me.lblProductIsSerial.Tag = "ProductIsSerial"
        Me.lblProductIsSerial.Text = "Is Serial:"
        '
        'ugcpProductDescription
        '
        Me.ugcpProductDescription.ColumnKey = "ProductDescription"
        Me.ugcpProductDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductDescription.Location = New System.Drawing.Point(135, 71)
        Me.ugcpProductDescription.Name = "ugcpProductDescription"
        Me.ugcpProductDescription.Size = New System.Drawing.Size(433, 20)
        Me.ugcpProductDescription.TabIndex = 2
        Me.ugcpProductDescription.Text = "ProductDescription"
        '
        'lblProductDescription
        '
        Me.lblProductDescription.AutoSize = True
        Me.lblProductDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductDescription.Location = New System.Drawing.Point(36, 71)
        Me.lblProductDescription.Name = "lblProductDescription"
        Me.lblProductDescription.Size = New System.Drawing.Size(93, 21)
        Me.lblProductDescription.TabIndex = 4
        Me.lblProductDescription.Tag = "ProductDescription"
        Me.lblProductDescription.Text = "Description:"
        '
        'ugcpProductCode
        '
        Me.ugcpProductCode.ColumnKey = "ProductCode"
        Me.ugcpProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductCode.Location = New System.Drawing.Point(135, 19)
        Me.ugcpProductCode.Name = "ugcpProductCode"
        Me.ugcpProductCode.Size = New System.Drawing.Size(184, 20)
        Me.ugcpProductCode.TabIndex = 0
        Me.ugcpProductCode.Text = "ProductCode"
        '
        'lblProductCode
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblProductCode.Appearance = Appearance2
        Me.lblProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductCode.Location = New System.Drawing.Point(29, 19)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(100, 20)
        Me.lblProductCode.TabIndex = 2
        Me.lblProductCode.Tag = "ProductCode"
        Me.lblProductCode.Text = "Barcode:"
        '
        'ugcpProductID
        '
        Me.ugcpProductID.ColumnKey = "ProductID"
        Me.ugcpProductID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpProductID.Location = New System.Drawing.Point(448, 19)
        Me.ugcpProductID.Name = "ugcpProductID"
        Me.ugcpProductID.Size = New System.Drawing.Size(120, 20)
        Me.ugcpProductID.TabIndex = 1
        Me.ugcpProductID.Text = "ProductID"
        Me.ugcpProductID.Visible = False
        '
        'btnTemplateOk
        '
        Me.btnTemplateOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTemplateOk.Location = New System.Drawing.Point(362, 134)
        Me.btnTemplateOk.Name = "btnTemplateOk"
        Me.btnTemplateOk.Size = New System.Drawing.Size(100, 35)
        Me.btnTemplateOk.TabIndex = 6
        Me.btnTemplateOk.Text = "&OK"
        '
        'btnTemplateCancel
        '
        Me.btnTemplateCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTemplateCancel.Location = New System.Drawing.Point(468, 134)
        Me.btnTemplateCancel.Name = "btnTemplateCancel"
        Me.btnTemplateCancel.Size = New System.Drawing.Size(100, 35)
        Me.btnTemplateCancel.TabIndex = 7
        Me.btnTemplateCancel.Text = "&Cancel"
        '
        'dg
        '
        Me.dg.DataMember = "pProduct"
        Me.dg.DataSource = Me.DspProductBindingSource
        Me.dg.DisplayLayout.AddNewBox.Hidden = False
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dg.DisplayLayout.Appearance = Appearance40
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn15.Header.VisiblePosition = 1
        UltraGridColumn16.Header.VisiblePosition = 2
        UltraGridColumn17.Header.VisiblePosition = 3
        UltraGridColumn18.Header.VisiblePosition = 5
        UltraGridColumn19.Header.VisiblePosition = 4
        UltraGridColumn20.Header.VisiblePosition = 6
        UltraGridColumn21.Header.VisiblePosition = 7
        UltraGridColumn22.Header.VisiblePosition = 8
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22})
        UltraGridBand1.RowEditTemplate = Me.dgEdit
        Me.dg.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dg.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.dg.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.dg.DisplayLayout.MaxColScrollRegions = 1
        Me.dg.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dg.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dg.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.dg.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dg.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.dg.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dg.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dg.DisplayLayout.Override.CellAppearance = Appearance15
        Me.dg.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dg.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.dg.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.dg.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dg.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.dg.DisplayLayout.Override.RowAppearance = Appearance18
        Me.dg.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dg.DisplayLayout.Override.TemplateAddRowAppearance = Appearance23
        Me.dg.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dg.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(1093, 472)
        Me.dg.TabIndex = 1
        Me.dg.Text = "UltraGrid1"
        '
        'DspProductBindingSource
        '
        Me.DspProductBindingSource.DataSource = Me.DspProduct
        Me.DspProductBindingSource.Position = 0
        '
        'DspProduct
        '
        Me.DspProduct.DataSetName = "dspProduct"
        Me.DspProduct.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgEdit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dg)
        Me.SplitContainer1.Size = New System.Drawing.Size(1097, 601)
        Me.SplitContainer1.SplitterDistance = 121
        Me.SplitContainer1.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtCategory)
        Me.GroupBox1.Controls.Add(Me.UltraLabel2)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.UltraLabel1)
        Me.GroupBox1.Controls.Add(Me.btnExportExcel)
        Me.GroupBox1.Controls.Add(Me.chkIsActive)
        Me.GroupBox1.Controls.Add(Me.txtProductNumber)
        Me.GroupBox1.Controls.Add(Me.UltraLabel5)
        Me.GroupBox1.Controls.Add(Me.txtBarcode)
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Controls.Add(Me.UltraLabel3)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1072, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search"
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportExcel.Location = New System.Drawing.Point(955, 53)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(100, 40)
        Me.btnExportExcel.TabIndex = 16
        Me.btnExportExcel.Text = "Export Excel"
        Me.btnExportExcel.UseVisualStyleBackColor = True
        '
        'chkIsActive
        '
        Me.chkIsActive.Checked = True
        Me.chkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsActive.Location = New System.Drawing.Point(829, 60)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(120, 28)
        Me.chkIsActive.TabIndex = 3
        Me.chkIsActive.Text = "Is Active"
        '
        'txtProductNumber
        '
        Me.txtProductNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductNumber.Location = New System.Drawing.Point(149, 51)
        Me.txtProductNumber.Name = "txtProductNumber"
        Me.txtProductNumber.Size = New System.Drawing.Size(246, 28)
        Me.txtProductNumber.TabIndex = 1
        '
        'UltraLabel5
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance12
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel5.Location = New System.Drawing.Point(6, 53)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(137, 25)
        Me.UltraLabel5.TabIndex = 14
        Me.UltraLabel5.Text = "Product :"
        '
        'txtBarcode
        '
        Me.txtBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.Location = New System.Drawing.Point(545, 18)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(246, 28)
        Me.txtBarcode.TabIndex = 2
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(955, 11)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 40)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'UltraLabel3
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance13
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel3.Location = New System.Drawing.Point(402, 20)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(137, 25)
        Me.UltraLabel3.TabIndex = 10
        Me.UltraLabel3.Text = "Barcode :"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(149, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(246, 28)
        Me.txtName.TabIndex = 0
        '
        'UltraLabel1
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance6
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(137, 25)
        Me.UltraLabel1.TabIndex = 18
        Me.UltraLabel1.Text = "Name/ SKU :"
        '
        'txtCategory
        '
        Me.txtCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCategory.Location = New System.Drawing.Point(545, 52)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(246, 28)
        Me.txtCategory.TabIndex = 19
        '
        'UltraLabel2
        '
        Appearance21.TextHAlignAsString = "Right"
        Appearance21.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance21
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel2.Location = New System.Drawing.Point(402, 54)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(137, 25)
        Me.UltraLabel2.TabIndex = 20
        Me.UltraLabel2.Text = "Category :"
        '
        'frmProductView
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 601)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProductView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dgEdit.ResumeLayout(False)
        Me.dgEdit.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DspProductBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DspProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtProductNumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBarcode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIsActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents btnExportExcel As System.Windows.Forms.Button
    Friend WithEvents DspProductBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DspProduct As DraviRix.dspProduct
    Friend WithEvents dgEdit As Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate
    Friend WithEvents ugcpProductModified As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents ugcpProductCreated As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents ugcpProductIsActive As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductIsActive As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpProductIsSerial As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductIsSerial As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpProductDescription As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductDescription As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpProductCode As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpProductID As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents btnTemplateOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTemplateCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ugcpProductCategory As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpProductName As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblProductName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCategory As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
End Class
