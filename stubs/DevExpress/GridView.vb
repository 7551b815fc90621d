' Stand-in for the grid control library's GridView (see GridControl.vb).
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace Global.DevExpress.XtraGrid.Views.Base
    Public Delegate Sub CustomColumnDataEventHandler(sender As Object, e As CustomColumnDataEventArgs)
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    ''' <summary>The sort the user set by clicking a header.</summary>
    Public Class GridSortInfo
        Private ReadOnly m_View As GridView

        Friend Sub New(view As GridView)
            m_View = view
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Dim rows = m_View.Rows
                If rows Is Nothing OrElse String.IsNullOrEmpty(rows.Sort) Then Return 0
                Return rows.Sort.Split(","c).Length
            End Get
        End Property
    End Class

    Public Class GridView
        Inherits BaseView

        Private m_Control As GridControl
        Private m_Initializing As Integer
        Private m_Table As DataTable
        Private ReadOnly m_Unbound As New Dictionary(Of DataRow, Dictionary(Of String, Object))

        Public Event CustomUnboundColumnData As CustomColumnDataEventHandler
        Public Event RowStyle As RowStyleEventHandler

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            SortInfo = New GridSortInfo(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property SortInfo As GridSortInfo
        Public ReadOnly Property OptionsBehavior As New OptionsBehavior
        Public ReadOnly Property OptionsFind As New OptionsFind
        Public ReadOnly Property OptionsMenu As New OptionsMenu
        ''' <summary>
        ''' Columns keep their Width instead of stretching to fill the grid, as the library's
        ''' default ColumnAutoWidth makes them do, and no find or group panel is shown.
        ''' </summary>
        Public ReadOnly Property OptionsView As New OptionsView
        Public Property HorzScrollVisibility As ScrollVisibility
        Public Property RowHeight As Integer = -1

        Public Property GridControl As GridControl
            Get
                Return m_Control
            End Get
            Set(value As GridControl)
                If m_Control Is value Then Return
                m_Control = value
                AddHandler m_Control.Grid.CellFormatting, AddressOf Grid_CellFormatting
                LayoutChanged()
            End Set
        End Property

        ''' <summary>The rows in display order.</summary>
        Friend ReadOnly Property Rows As DataView
            Get
                If m_Control Is Nothing OrElse m_Control.Table Is Nothing Then Return Nothing
                Return m_Control.Table.DefaultView
            End Get
        End Property

        Public Overrides Sub BeginInit()
            m_Initializing += 1
        End Sub

        Public Overrides Sub EndInit()
            m_Initializing -= 1
            LayoutChanged()
        End Sub

        ''' <summary>Builds the grid's columns from the visible GridColumns.</summary>
        Friend Overrides Sub LayoutChanged()
            If m_Initializing > 0 OrElse m_Control Is Nothing Then Return
            Dim table = m_Control.Table
            If table IsNot m_Table Then
                If m_Table IsNot Nothing Then RemoveHandler m_Table.TableCleared, AddressOf Table_Cleared
                m_Table = table
                If table IsNot Nothing Then AddHandler table.TableCleared, AddressOf Table_Cleared
            End If
            Dim grid = m_Control.Grid
            grid.ReadOnly = Not OptionsBehavior.Editable
            If RowHeight > 0 Then grid.RowTemplate.Height = RowHeight
            grid.Columns.Clear()
            ' Visible and VisibleIndex are independent here: a visible column with VisibleIndex -1
            ' is still shown, sorted first, whereas the library hides any column whose
            ' VisibleIndex is -1 and keeps the two in step.
            For Each col In Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex)
                Dim gc As DataGridViewColumn
                Dim picture = TryCast(col.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit)
                If picture IsNot Nothing Then
                    ' Only Zoom maps to a fitting layout; Stretch and Squeeze show the picture at
                    ' its own size, where the library would scale it.
                    gc = New DataGridViewImageColumn With {.ImageLayout = If(picture.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom,
                        DataGridViewImageCellLayout.Zoom, DataGridViewImageCellLayout.Normal)}
                    gc.DefaultCellStyle.NullValue = Nothing
                Else
                    gc = New DataGridViewTextBoxColumn
                End If
                If IsBound(col.FieldName) Then
                    gc.DataPropertyName = col.FieldName
                    gc.SortMode = DataGridViewColumnSortMode.Automatic
                Else
                    ' Unbound columns cannot be sorted here, though the library sorts them by the
                    ' values its event supplies.
                    gc.SortMode = DataGridViewColumnSortMode.NotSortable
                End If
                gc.Name = col.Name
                gc.HeaderText = If(String.IsNullOrEmpty(col.Caption), col.FieldName, col.Caption)
                gc.Width = col.Width
                gc.Tag = col
                If col.AppearanceCell.Options.UseFont AndAlso col.AppearanceCell.Font IsNot Nothing Then gc.DefaultCellStyle.Font = col.AppearanceCell.Font
                Dim headerFont = If(col.AppearanceHeader.Options.UseFont, col.AppearanceHeader.Font, Nothing)
                If col.AppearanceHeader.FontSizeDelta <> 0 Then
                    Dim baseFont = If(headerFont, grid.Font)
                    headerFont = New Font(baseFont.FontFamily, baseFont.Size + col.AppearanceHeader.FontSizeDelta, baseFont.Style)
                End If
                If headerFont IsNot Nothing Then gc.HeaderCell.Style.Font = headerFont
                grid.Columns.Add(gc)
            Next
        End Sub

        Private Function IsBound(fieldName As String) As Boolean
            Return m_Control IsNot Nothing AndAlso m_Control.Table IsNot Nothing AndAlso m_Control.Table.Columns.Contains(fieldName)
        End Function

        Private Sub Table_Cleared(sender As Object, e As DataTableClearEventArgs)
            m_Unbound.Clear()
        End Sub

        Private Function DataRowAt(rowHandle As Integer) As DataRow
            Dim rows = Me.Rows
            If rows Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= rows.Count Then Return Nothing
            Return rows(rowHandle).Row
        End Function

        Public ReadOnly Property RowCount As Integer
            Get
                Dim rows = Me.Rows
                Return If(rows Is Nothing, 0, rows.Count)
            End Get
        End Property

        ''' <summary>The DataRowView shown at the handle, Nothing for an invalid handle.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            Dim rows = Me.Rows
            If rows Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= rows.Count Then Return Nothing
            Return rows(rowHandle)
        End Function

        ''' <summary>The display handle of the table's row at listSourceRowIndex, -1 when it is not shown.</summary>
        Public Function GetRowHandle(listSourceRowIndex As Integer) As Integer
            Dim rows = Me.Rows
            If rows Is Nothing OrElse listSourceRowIndex < 0 OrElse listSourceRowIndex >= rows.Table.Rows.Count Then Return -1
            Dim row = rows.Table.Rows(listSourceRowIndex)
            For h = 0 To rows.Count - 1
                If rows(h).Row Is row Then Return h
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Unbound values come only from what SetRowCellValue stored, for any field name; unlike
        ''' the library, neither this nor SetRowCellValue raises CustomUnboundColumnData, which
        ''' fires only when a cell is painted.
        ''' </summary>
        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim row = DataRowAt(rowHandle)
            If row Is Nothing Then Return Nothing
            If IsBound(fieldName) Then Return row(fieldName)
            Dim values As Dictionary(Of String, Object) = Nothing
            Dim value As Object = Nothing
            If m_Unbound.TryGetValue(row, values) Then values.TryGetValue(fieldName, value)
            Return value
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim row = DataRowAt(rowHandle)
            If row Is Nothing Then Return
            If IsBound(fieldName) Then
                row(fieldName) = value
            Else
                If Not m_Unbound.ContainsKey(row) Then m_Unbound(row) = New Dictionary(Of String, Object)
                m_Unbound(row)(fieldName) = value
            End If
            m_Control.Grid.InvalidateRow(rowHandle)
        End Sub

        Public Function GetSelectedRows() As Integer()
            If m_Control Is Nothing Then Return New Integer() {}
            Dim grid = m_Control.Grid
            Dim selected = grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray
            If selected.Length = 0 AndAlso FocusedRowHandle >= 0 Then selected = {FocusedRowHandle}
            Return selected
        End Function

        ''' <summary>The row with the focus; the first row while the grid has rows and none has it.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                If m_Control Is Nothing OrElse RowCount = 0 Then Return -1
                If m_Control.Grid.CurrentRow Is Nothing Then Return 0
                Return m_Control.Grid.CurrentRow.Index
            End Get
            Set(value As Integer)
                Dim grid = m_Control.Grid
                If value < 0 OrElse value >= grid.Rows.Count OrElse grid.Columns.Count = 0 Then Return
                grid.CurrentCell = grid.Rows(value).Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
                grid.ClearSelection()
                grid.Rows(value).Selected = True
            End Set
        End Property

        Public Sub MoveFirst()
            FocusedRowHandle = 0
        End Sub

        Public Sub DeleteRow(rowHandle As Integer)
            Dim row = DataRowAt(rowHandle)
            If row Is Nothing Then Return
            m_Unbound.Remove(row)
            Rows(rowHandle).Delete()
        End Sub

        Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= RowCount Then Return
            Dim col = TryCast(m_Control.Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If col IsNot Nothing AndAlso Not IsBound(col.FieldName) Then
                Dim value = GetRowCellValue(e.RowIndex, col.FieldName)
                If col.UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then
                    Dim args As New CustomColumnDataEventArgs(col, m_Control.Table.Rows.IndexOf(DataRowAt(e.RowIndex)), value)
                    RaiseEvent CustomUnboundColumnData(Me, args)
                    value = args.Value
                End If
                e.Value = value
                e.FormattingApplied = True
            End If
            ' RowStyle fires once for each cell formatted, so handlers run several times per row;
            ' only Appearance.BackColor is used, and it also replaces the selection colour, which
            ' the library does only when HighPriority is set.
            Dim style As New RowStyleEventArgs(e.RowIndex)
            RaiseEvent RowStyle(Me, style)
            If style.Appearance.BackColor <> Color.Empty Then
                e.CellStyle.BackColor = style.Appearance.BackColor
                e.CellStyle.SelectionBackColor = style.Appearance.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
        End Sub

    End Class

End Namespace
