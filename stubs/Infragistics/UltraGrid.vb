' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' The grid: a DataGridView (filled row by row from the bound table, edits written back to the
' data rows) with the add-new box below it.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>
    ''' Imitates the Infragistics grid with a DataGridView that copies the rows of one DataTable.
    ''' DataBind builds band 0 only, unlike the real grid, which also shows a band for each child
    ''' relation of a DataSet. Rows are copied when DataBind runs, so rows added to or removed from
    ''' the table later appear only after the next DataBind, whereas the real grid follows the
    ''' list's change notifications.
    ''' </summary>
    Public Class UltraGrid
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly m_view As New DataGridView
        Private ReadOnly m_addNewBox As New FlowLayoutPanel
        Private ReadOnly m_toolTip As New ToolTip
        Private m_dataSource As Object
        Private m_table As DataTable
        Private m_activeRow As UltraGridRow
        Private m_initializing As Boolean
        Private m_filling As Boolean

        Public Event InitializeLayout(sender As Object, e As InitializeLayoutEventArgs)
        Public Event InitializeRow(sender As Object, e As InitializeRowEventArgs)

        Public Sub New()
            m_view.Dock = DockStyle.Fill
            m_view.AllowUserToAddRows = False
            m_view.AllowUserToDeleteRows = False
            m_view.RowHeadersVisible = False
            m_view.MultiSelect = False
            m_view.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            m_view.BackgroundColor = SystemColors.Window
            m_addNewBox.Dock = DockStyle.Bottom
            m_addNewBox.Height = 34
            m_addNewBox.Visible = False
            Controls.Add(m_view)
            Controls.Add(m_addNewBox)
            AddHandler m_view.CellValueChanged, AddressOf View_CellValueChanged
            AddHandler m_view.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler m_view.CellDoubleClick, AddressOf View_CellDoubleClick
            AddHandler m_view.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler m_view.DataError, Sub(sender, e) e.ThrowException = False
        End Sub

        Public ReadOnly Property DisplayLayout As New UltraGridLayout

        ' A DataSet (the table named by DataMember, else its first table), a BindingSource over
        ' one, or a DataTable. Setting it binds at once, except inside BeginInit/EndInit.
        Public Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(value As Object)
                m_dataSource = value
                If Not m_initializing Then DataBind()
            End Set
        End Property

        Public Property DataMember As String = ""

        Public Property ActiveRow As UltraGridRow
            Get
                Return m_activeRow
            End Get
            Set(value As UltraGridRow)
                If value Is Nothing Then
                    m_view.CurrentCell = Nothing
                    m_view.ClearSelection()
                Else
                    Dim firstShown As DataGridViewCell = value.GridRow.Cells.Cast(Of DataGridViewCell)().FirstOrDefault(Function(c) c.Visible)
                    If firstShown IsNot Nothing Then m_view.CurrentCell = firstShown
                End If
                m_activeRow = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_initializing = False
            DataBind()
        End Sub

        ' Builds band 0 from the bound table, raises InitializeLayout, shows the columns as the
        ' layout now says, then adds the rows, raising InitializeRow for each.
        Public Sub DataBind()
            m_table = FindTable(m_dataSource, DataMember)
            m_filling = True
            m_activeRow = Nothing
            m_view.Rows.Clear()
            m_view.Columns.Clear()
            DisplayLayout.Bands.Clear()
            If m_table IsNot Nothing Then
                DisplayLayout.Bands.Add(NewBand(m_table))
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs)
                ShowColumns(DisplayLayout.Bands(0))
                If m_view.Columns.Count > 0 Then
                    For Each dataRow As DataRow In m_table.Rows
                        If dataRow.RowState <> DataRowState.Deleted Then AddRow(dataRow, False)
                    Next
                End If
            End If
            m_filling = False
            m_activeRow = RowOf(m_view.CurrentRow)
            ShowAddNewBox()
        End Sub

        Private Shared Function FindTable(source As Object, member As String) As DataTable
            Dim bindingSource As BindingSource = TryCast(source, BindingSource)
            If bindingSource IsNot Nothing Then
                Return FindTable(bindingSource.DataSource, If(String.IsNullOrEmpty(bindingSource.DataMember), member, bindingSource.DataMember))
            End If
            Dim dataSet As DataSet = TryCast(source, DataSet)
            If dataSet IsNot Nothing Then
                If Not String.IsNullOrEmpty(member) AndAlso dataSet.Tables.Contains(member) Then Return dataSet.Tables(member)
                If dataSet.Tables.Count > 0 Then Return dataSet.Tables(0)
                Return Nothing
            End If
            ' Only a DataTable, a DataSet, or a BindingSource over one of these yields a table
            ' here; any other source, such as a plain IList, leaves the grid empty, unlike the
            ' real grid, which binds any list.
            Return TryCast(source, DataTable)
        End Function

        Private Function NewBand(table As DataTable) As UltraGridBand
            Dim band As New UltraGridBand(table.TableName, -1)
            Dim designed As UltraGridBand = DisplayLayout.BandsSerializer.FirstOrDefault(Function(b) b.Key = table.TableName)
            If designed IsNot Nothing Then band.RowEditTemplate = designed.RowEditTemplate
            For Each dataColumn As DataColumn In table.Columns
                Dim column As New UltraGridColumn(dataColumn.ColumnName) With {.DataType = dataColumn.DataType}
                column.Header.VisiblePosition = dataColumn.Ordinal
                Dim designedColumn As UltraGridColumn = designed?.Columns.All.FirstOrDefault(Function(c) c.Key = dataColumn.ColumnName)
                If designedColumn IsNot Nothing Then column.Header.VisiblePosition = designedColumn.Header.VisiblePosition
                band.Columns.All.Add(column)
            Next
            Return band
        End Function

        Private Sub ShowColumns(band As UltraGridBand)
            For Each column As UltraGridColumn In band.Columns.All.OrderBy(Function(c) c.Header.VisiblePosition)
                Dim shown As DataGridViewColumn
                If column.DataType Is GetType(Boolean) Then
                    shown = New DataGridViewCheckBoxColumn
                Else
                    shown = New DataGridViewTextBoxColumn
                End If
                shown.Name = column.Key
                shown.ValueType = column.DataType
                shown.HeaderText = column.Header.Caption
                shown.Visible = Not column.Hidden
                If column.Width > 0 Then shown.Width = column.Width
                shown.ReadOnly = column.CellActivation <> Activation.AllowEdit
                If column.CellAppearance.TextHAlign = HAlign.Right Then shown.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                m_view.Columns.Add(shown)
            Next
        End Sub

        Private Function AddRow(dataRow As DataRow, isNew As Boolean) As UltraGridRow
            Dim row As New UltraGridRow(Me, dataRow, isNew)
            row.GridRow = m_view.Rows(m_view.Rows.Add())
            row.GridRow.Tag = row
            ShowValues(row)
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(row))
            If Not row.CellAppearance.ForeColor.IsEmpty Then row.GridRow.DefaultCellStyle.ForeColor = row.CellAppearance.ForeColor
            Return row
        End Function

        Private Sub ShowValues(row As UltraGridRow)
            Dim wasFilling As Boolean = m_filling
            m_filling = True
            For Each cell As DataGridViewCell In row.GridRow.Cells
                Dim value As Object = row.DataRow(cell.OwningColumn.Name)
                cell.Value = If(value Is DBNull.Value, Nothing, value)
            Next
            m_filling = wasFilling
        End Sub

        Private Shared Function RowOf(gridRow As DataGridViewRow) As UltraGridRow
            Return If(gridRow Is Nothing, Nothing, TryCast(gridRow.Tag, UltraGridRow))
        End Function

        ' Called when code sets a cell's Value.
        Friend Sub CellChanged(row As UltraGridRow, key As String)
            ShowValues(row)
            Dim template As UltraGridRowEditTemplate = DisplayLayout.Bands(0).RowEditTemplate
            If template IsNot Nothing Then template.CellChanged(row, key)
        End Sub

        Private Sub View_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If m_filling OrElse e.RowIndex < 0 Then Return
            Dim row As UltraGridRow = RowOf(m_view.Rows(e.RowIndex))
            row.DataRow(m_view.Columns(e.ColumnIndex).Name) = If(m_view.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, DBNull.Value)
        End Sub

        Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs)
            If Not m_filling Then m_activeRow = RowOf(m_view.CurrentRow)
        End Sub

        ' The rows of a band with an edit template are edited there only.
        Private Sub View_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            e.Cancel = DisplayLayout.Bands.Count > 0 AndAlso DisplayLayout.Bands(0).RowEditTemplate IsNot Nothing
        End Sub

        ' Double-clicking a row opens the band's edit template on it.
        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse DisplayLayout.Bands.Count = 0 Then Return
            Dim template As UltraGridRowEditTemplate = DisplayLayout.Bands(0).RowEditTemplate
            If template Is Nothing Then Return
            ActiveRow = RowOf(m_view.Rows(e.RowIndex))
            template.ShowFor(Me, ActiveRow)
        End Sub

        Private Sub ShowAddNewBox()
            m_addNewBox.Controls.Clear()
            m_addNewBox.Visible = Not DisplayLayout.AddNewBox.Hidden AndAlso DisplayLayout.Bands.Count > 0
            If Not m_addNewBox.Visible Then Return
            If DisplayLayout.AddNewBox.Prompt <> "" Then
                m_addNewBox.Controls.Add(New Label With {.Text = DisplayLayout.AddNewBox.Prompt, .AutoSize = True, .Margin = New Padding(3, 9, 3, 3)})
            End If
            Dim band As UltraGridBand = DisplayLayout.Bands(0)
            Dim allow As AllowAddNew = band.Override.AllowAddNew
            If allow = AllowAddNew.Default Then allow = DisplayLayout.Override.AllowAddNew
            If allow = AllowAddNew.No Then Return
            Dim button As New Button With {.Text = band.AddButtonCaption, .AutoSize = True}
            m_toolTip.SetToolTip(button, band.AddButtonToolTipText)
            AddHandler button.Click, Sub() AddNew(band)
            m_addNewBox.Controls.Add(button)
        End Sub

        ' Adds a row holding the columns' default values and makes it the active row. With an
        ' edit template the row joins the table only when the template is closed with True.
        Private Sub AddNew(band As UltraGridBand)
            Dim dataRow As DataRow = m_table.NewRow()
            For Each column As UltraGridColumn In band.Columns.All
                If column.DefaultCellValue IsNot Nothing Then dataRow(column.Key) = column.DefaultCellValue
            Next
            If band.RowEditTemplate Is Nothing Then m_table.Rows.Add(dataRow)
            ActiveRow = AddRow(dataRow, band.RowEditTemplate IsNot Nothing)
            If band.RowEditTemplate IsNot Nothing Then band.RowEditTemplate.ShowFor(Me, ActiveRow)
        End Sub

        ' For the edit template: a new row is kept (put into the table) or dropped.
        Friend Sub KeepNewRow(row As UltraGridRow)
            m_table.Rows.Add(row.DataRow)
            row.IsNew = False
        End Sub

        Friend Sub DropNewRow(row As UltraGridRow)
            m_view.Rows.Remove(row.GridRow)
            If m_activeRow Is row Then m_activeRow = RowOf(m_view.CurrentRow)
        End Sub

        ' For the Excel exporter: the visible columns, headed by their captions, and the rows in
        ' the order shown.
        Friend Function ShownTable() As DataTable
            Dim table As New DataTable
            Dim columns As List(Of DataGridViewColumn) = m_view.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            For Each column As DataGridViewColumn In columns
                Dim caption As String = column.HeaderText
                While table.Columns.Contains(caption)
                    caption &= " "
                End While
                table.Columns.Add(caption, m_table.Columns(column.Name).DataType)
            Next
            For Each gridRow As DataGridViewRow In m_view.Rows
                table.Rows.Add(columns.Select(Function(c) RowOf(gridRow).DataRow(c.Name)).ToArray())
            Next
            Return table
        End Function

    End Class

End Namespace
