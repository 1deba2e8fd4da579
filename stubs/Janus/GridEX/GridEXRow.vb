' Stands in for the Janus WinForms controls (not served): GridEXRow and GridEXCell, a row of a GridEX and its cells.
Namespace Windows.GridEX

    Public Class GridEXRow

        Private ReadOnly m_Grid As GridEX
        Private ReadOnly m_Position As Integer
        Private ReadOnly m_Item As Object
        Private ReadOnly m_Cells As GridEXCellCollection
        Private m_Formatted As Boolean
        Private m_Expanded As Boolean

        Friend Sub New(grid As GridEX, position As Integer)
            m_Grid = grid
            m_Position = position
            m_Item = grid.Rows(position).DataBoundItem
            m_Cells = New GridEXCellCollection(Me)
        End Sub

        Friend Function IsFor(row As DataGridViewRow) As Boolean
            Return row.DataBoundItem Is m_Item
        End Function

        Friend ReadOnly Property Grid As GridEX
            Get
                Return m_Grid
            End Get
        End Property

        Friend ReadOnly Property DgvRow As DataGridViewRow
            Get
                Return m_Grid.Rows(m_Position)
            End Get
        End Property

        Public ReadOnly Property GridEX As GridEX
            Get
                Return m_Grid
            End Get
        End Property

        Public ReadOnly Property Table As GridEXTable
            Get
                Return m_Grid.RootTable
            End Get
        End Property

        Public ReadOnly Property Position As Integer
            Get
                Return m_Position
            End Get
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                Return m_Position
            End Get
        End Property

        ''' <summary>The bound item: a DataRowView where the grid shows a DataTable or DataView.</summary>
        Public ReadOnly Property DataRow As Object
            Get
                Return m_Item
            End Get
        End Property

        Public ReadOnly Property RowType As RowType
            Get
                If m_Grid.Rows(m_Position).IsNewRow Then Return RowType.NewRecord
                Return RowType.Record
            End Get
        End Property

        Public ReadOnly Property Cells As GridEXCellCollection
            Get
                Return m_Cells
            End Get
        End Property

        Public Property RowStyle As GridEXFormatStyle

        ''' <summary>Group rows are not built: a record row has no group, caption or value.</summary>
        Public ReadOnly Property Group As GridEXGroup
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The caption a group row shows; a handler of the grid may set it.</summary>
        Public Property GroupCaption As String = ""


        Public ReadOnly Property GroupValue As Object
            Get
                Return Nothing
            End Get
        End Property

        Public Property CheckState As RowCheckState
            Get
                Return If(Me.IsChecked, RowCheckState.Checked, RowCheckState.Unchecked)
            End Get
            Set(value As RowCheckState)
                Me.IsChecked = (value = RowCheckState.Checked)
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Me.DgvRow.Selected
            End Get
            Set(value As Boolean)
                Me.DgvRow.Selected = value
            End Set
        End Property

        ''' <summary>Checked state: the grid's first check-box column that is not bound to the data.</summary>
        Public Property IsChecked As Boolean
            Get
                Return m_Grid.IsRowChecked(Me)
            End Get
            Set(value As Boolean)
                If value = Me.IsChecked Then Return
                Dim e As New RowCheckStateChangingEventArgs(Me, value)
                m_Grid.RaiseRowCheckStateChanging(e)
                If e.Cancel Then Return
                m_Grid.SetRowChecked(Me, value)
                m_Grid.RaiseRowCheckStateChanged(Me)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return m_Expanded OrElse m_Grid.IsTreeExpanded(Me)
            End Get
            Set(value As Boolean)
                If value = Me.Expanded Then Return
                ' A tree row (of a self-referencing table) expands only where it has rows under it.
                If m_Grid.HasTree Then
                    If Not m_Grid.SetTreeExpanded(Me, value) Then Return
                Else
                    m_Expanded = value
                End If
                m_Grid.RaiseRowExpandState(Me, value)
            End Set
        End Property

        Public ReadOnly Property IsVisible As Boolean
            Get
                Return Me.DgvRow.Visible
            End Get
        End Property

        Public Sub BeginEdit()
            Dim v = TryCast(m_Item, IEditableObject)
            If v IsNot Nothing Then v.BeginEdit()
        End Sub

        Public Function EndEdit() As Boolean
            Dim v = TryCast(m_Item, IEditableObject)
            If v IsNot Nothing Then v.EndEdit()
            m_Grid.InvalidateRow(m_Position)
            Return True
        End Function

        Public Sub CancelEdit()
            Dim v = TryCast(m_Item, IEditableObject)
            If v IsNot Nothing Then v.CancelEdit()
        End Sub

        Public Sub Delete()
            Dim drv = TryCast(m_Item, DataRowView)
            If drv IsNot Nothing Then
                drv.Delete()
            ElseIf Not Me.DgvRow.IsNewRow Then
                m_Grid.Rows.RemoveAt(m_Position)
            End If
        End Sub

        Public Function GetChildRows() As GridEXRow()
            Return New GridEXRow() {}
        End Function

        Public ReadOnly Property Parent As GridEXRow
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Formats the row again (format conditions and FormattingRow) and redraws it.</summary>
        Public Sub Format()
            m_Formatted = False
            Me.RowStyle = Nothing
            For Each c As GridEXCell In m_Cells
                c.FormatStyle = Nothing
            Next
            Me.EnsureFormatted()
            m_Grid.InvalidateRow(m_Position)
        End Sub

        Friend Sub EnsureFormatted()
            If m_Formatted Then Return
            m_Formatted = True
            For Each fc As GridEXFormatCondition In m_Grid.RootTable.FormatConditions
                If fc.Enabled AndAlso fc.EvaluateRow(Me) Then
                    If fc.TargetColumn Is Nothing Then
                        Me.RowStyle = fc.FormatStyle
                    Else
                        Me.Cells(fc.TargetColumn).FormatStyle = fc.FormatStyle
                    End If
                End If
            Next
            m_Grid.RaiseFormatting(Me)
        End Sub

    End Class

    Public Class GridEXCellCollection
        Implements IEnumerable

        Private ReadOnly m_Row As GridEXRow
        Private ReadOnly m_Cells As New Dictionary(Of GridEXColumn, GridEXCell)

        Friend Sub New(row As GridEXRow)
            m_Row = row
        End Sub

        Default Public ReadOnly Property Item(column As GridEXColumn) As GridEXCell
            Get
                If column Is Nothing Then Return Nothing
                Dim c As GridEXCell = Nothing
                If Not m_Cells.TryGetValue(column, c) Then
                    c = New GridEXCell(m_Row, column)
                    m_Cells(column) = c
                End If
                Return c
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As GridEXCell
            Get
                Return Me.Item(m_Row.Table.Columns(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GridEXCell
            Get
                Return Me.Item(m_Row.Table.Columns(index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Row.Table.Columns.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Row.Table.Columns.Select(Function(c) Me.Item(c)).GetEnumerator()
        End Function

    End Class

    Public Class GridEXCell

        Private ReadOnly m_Row As GridEXRow
        Private ReadOnly m_Column As GridEXColumn

        Friend Sub New(row As GridEXRow, column As GridEXColumn)
            m_Row = row
            m_Column = column
        End Sub

        Public ReadOnly Property Row As GridEXRow
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property Column As GridEXColumn
            Get
                Return m_Column
            End Get
        End Property

        Public Property FormatStyle As GridEXFormatStyle
        Public Property ToolTipText As String
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ImageKey As String

        Private ReadOnly Property DgvCell As DataGridViewCell
            Get
                Dim dc = m_Row.Grid.DgvColumnOf(m_Column)
                If dc Is Nothing Then Return Nothing
                Return m_Row.DgvRow.Cells(dc.Index)
            End Get
        End Property

        ''' <summary>The cell's value; for a bound column with no grid column shown, the field of the bound item.</summary>
        Public Property Value As Object
            Get
                Dim c = Me.DgvCell
                If c IsNot Nothing Then Return c.Value
                Dim drv = TryCast(m_Row.DataRow, DataRowView)
                If drv IsNot Nothing AndAlso drv.Row.Table.Columns.Contains(If(m_Column.DataMember, m_Column.Key)) Then Return drv(If(m_Column.DataMember, m_Column.Key))
                Return Nothing
            End Get
            Set(value As Object)
                Dim c = Me.DgvCell
                If c IsNot Nothing Then
                    c.Value = If(value Is Nothing AndAlso c.ValueType IsNot Nothing AndAlso c.ValueType.IsValueType, DBNull.Value, value)
                Else
                    Dim drv = TryCast(m_Row.DataRow, DataRowView)
                    If drv IsNot Nothing Then drv(If(m_Column.DataMember, m_Column.Key)) = If(value, DBNull.Value)
                End If
            End Set
        End Property

        ''' <summary>The text shown; setting it (as FormattingRow handlers do) shows that text in place of the value.</summary>
        Public Property Text As String
            Get
                If m_Text IsNot Nothing Then Return m_Text
                Dim c = Me.DgvCell
                If c IsNot Nothing Then Return Convert.ToString(c.FormattedValue)
                Return Convert.ToString(Me.Value)
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        Private m_Text As String

        Friend ReadOnly Property TextOverride As String
            Get
                Return m_Text
            End Get
        End Property

        Public ReadOnly Property DataChanged As Boolean
            Get
                Dim drv = TryCast(m_Row.DataRow, DataRowView)
                If drv Is Nothing OrElse Not drv.Row.HasVersion(DataRowVersion.Original) Then Return False
                Dim name = If(m_Column.DataMember, m_Column.Key)
                Return Not Object.Equals(drv.Row(name, DataRowVersion.Original), drv.Row(name))
            End Get
        End Property

    End Class

End Namespace
