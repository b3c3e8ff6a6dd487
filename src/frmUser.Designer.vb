<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("pUser", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserPassword")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserIsActive")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.dgEdit = New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate()
        Me.ugcpUserIsActive = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblUserIsActive = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpUserPassword = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblUserPassword = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpUserName = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.lblUserName = New Infragistics.Win.Misc.UltraLabel()
        Me.ugcpUserID = New Infragistics.Win.UltraWinGrid.UltraGridCellProxy()
        Me.btnTemplateOk = New Infragistics.Win.Misc.UltraButton()
        Me.btnTemplateCancel = New Infragistics.Win.Misc.UltraButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.dg = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DsUserBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsUser = New DraviRix.dsUser()
        CType(Me.dgEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dgEdit.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsUserBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgEdit
        '
        Me.dgEdit.AutoScroll = True
        Me.dgEdit.BandHierarchyLevel = 0
        Me.dgEdit.BandKey = "pUser"
        Me.dgEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgEdit.ColumnData.Add(New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("UserID", GetType(System.Guid), "pUser", 0))
        Me.dgEdit.ColumnData.Add(New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("UserName", GetType(System.String), "pUser", 0))
        Me.dgEdit.ColumnData.Add(New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("UserPassword", GetType(System.String), "pUser", 0))
        Me.dgEdit.ColumnData.Add(New Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate.ColumnDescriptorData("UserIsActive", GetType(System.String), "pUser", 0))
        Me.dgEdit.Controls.Add(Me.ugcpUserIsActive)
        Me.dgEdit.Controls.Add(Me.lblUserIsActive)
        Me.dgEdit.Controls.Add(Me.ugcpUserPassword)
        Me.dgEdit.Controls.Add(Me.lblUserPassword)
        Me.dgEdit.Controls.Add(Me.ugcpUserName)
        Me.dgEdit.Controls.Add(Me.lblUserName)
        Me.dgEdit.Controls.Add(Me.ugcpUserID)
        Me.dgEdit.Controls.Add(Me.btnTemplateOk)
        Me.dgEdit.Controls.Add(Me.btnTemplateCancel)
        Me.dgEdit.DialogSettings.AcceptButton = Me.btnTemplateOk
        Me.dgEdit.DialogSettings.CancelButton = Me.btnTemplateCancel
        Me.dgEdit.Location = New System.Drawing.Point(61, 95)
        Me.dgEdit.Name = "dgEdit"
        Me.dgEdit.Size = New System.Drawing.Size(330, 170)
        Me.dgEdit.TabIndex = 0
        Me.dgEdit.Visible = False
        '
        'ugcpUserIsActive
        '
        Me.ugcpUserIsActive.ColumnKey = "UserIsActive"
        Me.ugcpUserIsActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpUserIsActive.Location = New System.Drawing.Point(120, 77)
        Me.ugcpUserIsActive.Name = "ugcpUserIsActive"
        Me.ugcpUserIsActive.Size = New System.Drawing.Size(120, 20)
        Me.ugcpUserIsActive.TabIndex = 2
        Me.ugcpUserIsActive.Text = "UserIsActive"
        '
        'lblUserIsActive
        '
        Me.lblUserIsActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserIsActive.Location = New System.Drawing.Point(15, 77)
        Me.lblUserIsActive.Name = "lblUserIsActive"
        Me.lblUserIsActive.Size = New System.Drawing.Size(100, 20)
        Me.lblUserIsActive.TabIndex = 6
        Me.lblUserIsActive.Tag = "UserIsActive"
        Me.lblUserIsActive.Text = "Is Active:"
        '
        'ugcpUserPassword
        '
        Me.ugcpUserPassword.ColumnKey = "UserPassword"
        Me.ugcpUserPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpUserPassword.Location = New System.Drawing.Point(120, 51)
        Me.ugcpUserPassword.Name = "ugcpUserPassword"
        Me.ugcpUserPassword.Size = New System.Drawing.Size(196, 20)
        Me.ugcpUserPassword.TabIndex = 1
        Me.ugcpUserPassword.Text = "UserPassword"
        '
        'lblUserPassword
        '
        Me.lblUserPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserPassword.Location = New System.Drawing.Point(15, 51)
        Me.lblUserPassword.Name = "lblUserPassword"
        Me.lblUserPassword.Size = New System.Drawing.Size(100, 20)
        Me.lblUserPassword.TabIndex = 4
        Me.lblUserPassword.Tag = "UserPassword"
        Me.lblUserPassword.Text = "Password:"
        '
        'ugcpUserName
        '
        Me.ugcpUserName.ColumnKey = "UserName"
        Me.ugcpUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpUserName.Location = New System.Drawing.Point(120, 25)
        Me.ugcpUserName.Name = "ugcpUserName"
        Me.ugcpUserName.Size = New System.Drawing.Size(196, 20)
        Me.ugcpUserName.TabIndex = 0
        Me.ugcpUserName.Text = "UserName"
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(15, 25)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 20)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Tag = "UserName"
        Me.lblUserName.Text = "User Name:"
        '
        'ugcpUserID
        '
        Me.ugcpUserID.ColumnKey = "UserID"
        Me.ugcpUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugcpUserID.Location = New System.Drawing.Point(5, 122)
        Me.ugcpUserID.Name = "ugcpUserID"
        Me.ugcpUserID.Size = New System.Drawing.Size(89, 20)
        Me.ugcpUserID.TabIndex = 1
        Me.ugcpUserID.Text = "UserID"
        Me.ugcpUserID.Visible = False
        '
        'btnTemplateOk
        '
        Me.btnTemplateOk.Location = New System.Drawing.Point(110, 122)
        Me.btnTemplateOk.Name = "btnTemplateOk"
        Me.btnTemplateOk.Size = New System.Drawing.Size(100, 35)
        Me.btnTemplateOk.TabIndex = 3
        Me.btnTemplateOk.Text = "&OK"
        '
        'btnTemplateCancel
        '
        Me.btnTemplateCancel.Location = New System.Drawing.Point(216, 122)
        Me.btnTemplateCancel.Name = "btnTemplateCancel"
        Me.btnTemplateCancel.Size = New System.Drawing.Size(100, 35)
        Me.btnTemplateCancel.TabIndex = 4
        Me.btnTemplateCancel.Text = "&Cancel"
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClose)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgEdit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dg)
        Me.SplitContainer1.Size = New System.Drawing.Size(557, 500)
        Me.SplitContainer1.SplitterDistance = 86
        Me.SplitContainer1.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(323, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(107, 40)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        Me.btnSearch.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(436, 10)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(107, 40)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'dg
        '
        Me.dg.DataMember = "pUser"
        Me.dg.DataSource = Me.DsUserBindingSource
        Me.dg.DisplayLayout.AddNewBox.Hidden = False
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dg.DisplayLayout.Appearance = Appearance1
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        UltraGridBand1.RowEditTemplate = Me.dgEdit
        Me.dg.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dg.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.dg.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.dg.DisplayLayout.MaxColScrollRegions = 1
        Me.dg.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dg.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dg.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.dg.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.dg.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dg.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.Override.CardAreaAppearance = Appearance14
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
        Appearance2.TextHAlignAsString = "Left"
        Me.dg.DisplayLayout.Override.HeaderAppearance = Appearance2
        Me.dg.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dg.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.dg.DisplayLayout.Override.RowAppearance = Appearance3
        Me.dg.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dg.DisplayLayout.Override.TemplateAddRowAppearance = Appearance4
        Me.dg.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dg.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(553, 406)
        Me.dg.TabIndex = 0
        Me.dg.Text = "UltraGrid1"
        '
        'DsUserBindingSource
        '
        Me.DsUserBindingSource.DataSource = Me.DsUser
        Me.DsUserBindingSource.Position = 0
        '
        'DsUser
        '
        Me.DsUser.DataSetName = "dsUser"
        Me.DsUser.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'frmUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 500)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmUser"
        Me.TopMost = True
        CType(Me.dgEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dgEdit.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsUserBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents dg As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsUserBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsUser As DraviRix.dsUser
    Friend WithEvents dgEdit As Infragistics.Win.UltraWinGrid.UltraGridRowEditTemplate
    Friend WithEvents ugcpUserIsActive As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblUserIsActive As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpUserPassword As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblUserPassword As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpUserName As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents lblUserName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugcpUserID As Infragistics.Win.UltraWinGrid.UltraGridCellProxy
    Friend WithEvents btnTemplateOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTemplateCancel As Infragistics.Win.Misc.UltraButton
End Class
