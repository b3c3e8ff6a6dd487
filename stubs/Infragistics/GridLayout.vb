' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Win.UltraWinGrid: the grid's layout, bands, columns and rows. The settings that the
' grid does not act on are kept as plain properties.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGridLayout
        Public ReadOnly Property AddNewBox As New AddNewBox
        Public Property Appearance As Appearance
        ' The bands of the bound data: one, for the table shown. Bands(1) throws.
        Public ReadOnly Property Bands As New List(Of UltraGridBand)
        ' The bands the designer describes; a bound band of the same key takes their edit
        ' template and column positions.
        Public ReadOnly Property BandsSerializer As New List(Of UltraGridBand)
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public ReadOnly Property Override As New UltraGridOverride
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
    End Class

    ' Shown below the rows unless Hidden, with a button that adds a row to the band.
    Public Class AddNewBox
        Public Property Hidden As Boolean = True
        Public Property Prompt As String = ""
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property Style As AddNewBoxStyle
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    ' Only AllowAddNew is acted on: No takes the add button away.
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectors As DefaultableBoolean
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    Public Class UltraGridBand
        Public Sub New(key As String, parentIndex As Integer)
            Me.Key = key
            AddButtonCaption = key
        End Sub

        Friend ReadOnly Property Key As String
        Public ReadOnly Property Columns As New ColumnsCollection
        Public ReadOnly Property Override As New UltraGridOverride
        Public Property RowEditTemplate As UltraGridRowEditTemplate
        Public Property AddButtonCaption As String
        Public Property AddButtonToolTipText As String

        ' The columns keep their own widths; nothing to do here.
        Public Sub PerformAutoResizeColumns(sortedColumnsOnly As Boolean, autoSizeType As PerformAutoSizeType)
        End Sub
    End Class

    Public Class ColumnsCollection
        Friend ReadOnly All As New List(Of UltraGridColumn)

        ' Throws for a key that the band does not have.
        Default Public ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                For Each column As UltraGridColumn In All
                    If String.Equals(column.Key, key, StringComparison.OrdinalIgnoreCase) Then Return column
                Next
                Throw New ArgumentException("Key not found: " & key, NameOf(key))
            End Get
        End Property

        Public Sub AddRange(columns As Object())
            For Each column As Object In columns
                All.Add(DirectCast(column, UltraGridColumn))
            Next
        End Sub
    End Class

    Public Class UltraGridColumn
        Public Sub New(key As String)
            Me.Key = key
            Header = New ColumnHeader With {.Caption = key}
        End Sub

        Friend ReadOnly Property Key As String
        Friend Property DataType As Type = GetType(String)
        Public ReadOnly Property Header As ColumnHeader
        Public Property Hidden As Boolean
        Public Property Width As Integer
        Public Property CellActivation As Activation
        Public Property DefaultCellValue As Object
        Public ReadOnly Property CellAppearance As New Appearance
    End Class

    Public Class ColumnHeader
        Public Property Caption As String
        Public Property VisiblePosition As Integer
    End Class

    ' A row of the grid: its data row, shown in one row of the DataGridView.
    Public Class UltraGridRow
        Friend Sub New(grid As UltraGrid, dataRow As DataRow, isNew As Boolean)
            Me.Grid = grid
            Me.DataRow = dataRow
            Me.IsNew = isNew
            Cells = New CellsCollection(Me)
        End Sub

        Friend ReadOnly Property Grid As UltraGrid
        Friend ReadOnly Property DataRow As DataRow
        ' Added through the add button and not yet in the table (DataRow is detached).
        Friend Property IsNew As Boolean
        Friend Property GridRow As DataGridViewRow
        Public ReadOnly Property Cells As CellsCollection
        ' ForeColor, when set, colours the whole row.
        Public ReadOnly Property CellAppearance As New Appearance
    End Class

    Public Class CellsCollection
        Private ReadOnly m_row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            m_row = row
        End Sub

        ' Throws for a key that the row's table does not have.
        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                If Not m_row.DataRow.Table.Columns.Contains(key) Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
                Return New UltraGridCell(m_row, key)
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly m_row As UltraGridRow
        Private ReadOnly m_key As String

        Friend Sub New(row As UltraGridRow, key As String)
            m_row = row
            m_key = key
        End Sub

        ' The data row's value (DBNull when empty); setting it shows the new value in the grid
        ' and in the edit template's proxy of the cell.
        Public Property Value As Object
            Get
                Return m_row.DataRow(m_key)
            End Get
            Set(value As Object)
                m_row.DataRow(m_key) = If(value, DBNull.Value)
                m_row.Grid.CellChanged(m_row, m_key)
            End Set
        End Property
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Friend Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Enum Activation
        AllowEdit
        NoEdit
        Disabled
    End Enum

    Public Enum AddNewBoxStyle
        Compact
    End Enum

    ' Default (not set) allows adding, as the bound tables do.
    Public Enum AllowAddNew
        [Default]
        Yes
        No
    End Enum

    Public Enum CellClickAction
        EditAndSelectText
    End Enum

    Public Enum HeaderClickAction
        SortMulti
    End Enum

    Public Enum PerformAutoSizeType
        None
    End Enum

    Public Enum ScrollBounds
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        Immediate
    End Enum

End Namespace
