' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' The row edit template: the panel of cell proxies that the designer lays out, shown as a modal
' pop-up for the grid's active row.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGridRowEditTemplate
        Inherits UserControl
        Implements ISupportInitialize

        Private m_grid As UltraGrid
        Private m_row As UltraGridRow
        Private m_popup As Form

        Public Property BandHierarchyLevel As Integer
        Public Property BandKey As String
        ' Kept only: each proxy finds its cell through its ColumnKey.
        Public ReadOnly Property ColumnData As New List(Of ColumnDescriptorData)
        Public ReadOnly Property DialogSettings As New RowEditTemplateDialogSettings

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Loads the row into the proxies and shows this panel in a modal pop-up until Close (the
        ' pop-up's own close box counts as Close(False)).
        Friend Sub ShowFor(grid As UltraGrid, row As UltraGridRow)
            m_grid = grid
            m_row = row
            For Each proxy As UltraGridCellProxy In Proxies(Me)
                proxy.Attach(row)
            Next
            Dim home As Control = Parent
            Dim homeLocation As Point = Location
            Dim owner As Form = grid.FindForm()
            Using popup As New Form
                popup.Text = If(owner Is Nothing, "", owner.Text)
                popup.FormBorderStyle = FormBorderStyle.FixedDialog
                popup.MinimizeBox = False
                popup.MaximizeBox = False
                popup.ShowInTaskbar = False
                popup.StartPosition = FormStartPosition.CenterParent
                popup.ClientSize = Size
                popup.AcceptButton = DialogSettings.AcceptButton
                popup.CancelButton = DialogSettings.CancelButton
                Parent = popup
                Location = Point.Empty
                Visible = True
                m_popup = popup
                popup.ShowDialog(owner)
                m_popup = Nothing
                Visible = False
                Parent = home
                Location = homeLocation
            End Using
            If m_row IsNot Nothing Then Discard()
            For Each proxy As UltraGridCellProxy In Proxies(Me)
                proxy.Attach(Nothing)
            Next
        End Sub

        ' True writes every proxy's text into its cell (and keeps a row just added); False drops
        ' the edits (and a row just added). Either way the pop-up closes.
        Public Sub Close(saveChanges As Boolean)
            If m_row Is Nothing Then Return
            If saveChanges Then
                For Each proxy As UltraGridCellProxy In Proxies(Me)
                    proxy.Update()
                Next
                If m_row.IsNew Then m_grid.KeepNewRow(m_row)
                m_row = Nothing
            Else
                Discard()
            End If
            If m_popup IsNot Nothing Then m_popup.Close()
        End Sub

        Private Sub Discard()
            If m_row.IsNew Then m_grid.DropNewRow(m_row)
            m_row = Nothing
        End Sub

        ' A cell of the row being edited was set by code: its proxies show the new value.
        Friend Sub CellChanged(row As UltraGridRow, key As String)
            If row IsNot m_row Then Return
            For Each proxy As UltraGridCellProxy In Proxies(Me)
                If String.Equals(proxy.ColumnKey, key, StringComparison.OrdinalIgnoreCase) Then proxy.Attach(row)
            Next
        End Sub

        Private Shared Iterator Function Proxies(parent As Control) As IEnumerable(Of UltraGridCellProxy)
            For Each child As Control In parent.Controls
                If TypeOf child Is UltraGridCellProxy Then Yield DirectCast(child, UltraGridCellProxy)
                For Each inner As UltraGridCellProxy In Proxies(child)
                    Yield inner
                Next
            Next
        End Function

        Public Class ColumnDescriptorData
            Public Sub New(key As String, dataType As Type, bandKey As String, bandHierarchyLevel As Integer)
            End Sub
        End Class
    End Class

    Public Class RowEditTemplateDialogSettings
        Public Property AcceptButton As IButtonControl
        Public Property CancelButton As IButtonControl
    End Class

    ' Shows and edits one cell of the row in the edit template: a text box, or a check box for a
    ' Boolean column (its Text is then "True" or "False").
    Public Class UltraGridCellProxy
        Inherits Control

        Private ReadOnly m_textBox As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly m_checkBox As New CheckBox With {.Dock = DockStyle.Fill, .Visible = False}
        Private m_row As UltraGridRow
        Private m_isBoolean As Boolean

        Public Sub New()
            Controls.Add(m_textBox)
            Controls.Add(m_checkBox)
        End Sub

        Public Property ColumnKey As String

        Public Overrides Property Text As String
            Get
                If m_isBoolean Then Return m_checkBox.Checked.ToString()
                Return m_textBox.Text
            End Get
            Set(value As String)
                m_textBox.Text = value
                m_checkBox.Checked = String.Equals(value, "True", StringComparison.OrdinalIgnoreCase)
            End Set
        End Property

        ' Shows the row's cell (Nothing: detaches).
        Friend Sub Attach(row As UltraGridRow)
            m_row = row
            If row Is Nothing OrElse Not row.DataRow.Table.Columns.Contains(ColumnKey) Then Return
            m_isBoolean = row.DataRow.Table.Columns(ColumnKey).DataType Is GetType(Boolean)
            m_checkBox.Visible = m_isBoolean
            m_textBox.Visible = Not m_isBoolean
            Dim value As Object = row.DataRow(ColumnKey)
            Text = If(value Is DBNull.Value, "", value.ToString())
        End Sub

        ' Writes the text into the cell, converted to the column's type (empty text: no value).
        Public Shadows Sub Update()
            If m_row Is Nothing OrElse Not m_row.DataRow.Table.Columns.Contains(ColumnKey) Then Return
            Dim dataType As Type = m_row.DataRow.Table.Columns(ColumnKey).DataType
            Dim value As Object
            If Text = "" Then
                value = DBNull.Value
            ElseIf dataType Is GetType(Guid) Then
                value = New Guid(Text)
            Else
                value = Convert.ChangeType(Text, dataType)
            End If
            m_row.Cells(ColumnKey).Value = value
        End Sub
    End Class

End Namespace
