' Stands in for the Janus WinForms controls (not served): a GridEX whose RootTable is self-referencing
' (HierarchicalMode SelfReferencing, SelfReferencingSettings) shown as a tree: each row under the row whose
' ParentDataMember value its ChildDataMember holds (a row whose parent is not there as a root), siblings in the
' view's order, indented in the expand column with a +/- box that a click on it expands or collapses; the rows
' under a collapsed row are hidden.
Namespace Windows.GridEX

    Partial Public Class GridEX

        Private Const TreeIndent As Integer = 16
        Private m_Tree As TreeRows
        ' The expanded rows by their ParentDataMember value, so they stay expanded when the rows are loaded again.
        Private ReadOnly m_ExpandedIDs As New HashSet(Of Object)

        Friend ReadOnly Property HasTree As Boolean
            Get
                Return m_Tree IsNot Nothing
            End Get
        End Property

        Private ReadOnly Property IsTree As Boolean
            Get
                Dim s = Me.RootTable.SelfReferencingSettings
                Return Me.RootTable.HierarchicalMode = HierarchicalMode.SelfReferencing AndAlso m_View IsNot Nothing AndAlso
                    m_View.Table.Columns.Contains(s.ParentDataMember) AndAlso m_View.Table.Columns.Contains(s.ChildDataMember)
            End Get
        End Property

        ''' <summary>What the DataGridView shows of the view: the view itself, or its rows in tree order (Nothing without a view).</summary>
        Private Function TreeOrView(view As DataView) As Object
            If m_Tree IsNot Nothing Then m_Tree.Detach()
            m_Tree = If(Me.IsTree, New TreeRows(Me, view), Nothing)
            Return If(m_Tree, CObj(view))
        End Function

        ''' <summary>The table became (or stopped being) self-referencing: the rows are bound again.</summary>
        Friend Sub HierarchyChanged()
            If m_View IsNot Nothing AndAlso Me.IsTree <> (m_Tree IsNot Nothing) Then Me.Bind()
        End Sub

        Private Function TreeID(row As DataRow) As Object
            Return row(Me.RootTable.SelfReferencingSettings.ParentDataMember)
        End Function

        Friend Function IsTreeExpanded(row As GridEXRow) As Boolean
            Dim drv = TryCast(row.DataRow, DataRowView)
            Return m_Tree IsNot Nothing AndAlso drv IsNot Nothing AndAlso m_ExpandedIDs.Contains(TreeID(drv.Row))
        End Function

        ''' <summary>Expands or collapses a tree row; False where the row has no rows under it to show or hide.</summary>
        Friend Function SetTreeExpanded(row As GridEXRow, value As Boolean) As Boolean
            Dim drv = TryCast(row.DataRow, DataRowView)
            If m_Tree Is Nothing OrElse drv Is Nothing OrElse Not m_Tree.HasChildren.Contains(drv.Row) Then Return False
            If value Then m_ExpandedIDs.Add(TreeID(drv.Row)) Else m_ExpandedIDs.Remove(TreeID(drv.Row))
            Me.ShowTreeRows()
            Me.InvalidateRow(row.Position)
            Return True
        End Function

        Private Sub SetAllTreeRowsExpanded(value As Boolean)
            If m_Tree Is Nothing Then Return
            m_ExpandedIDs.Clear()
            If value Then
                For Each r In m_Tree.HasChildren
                    m_ExpandedIDs.Add(TreeID(r))
                Next
            End If
            Me.ShowTreeRows()
            Me.Invalidate()
        End Sub

        ''' <summary>A row is shown when every row above it is expanded.</summary>
        Private Function IsTreeRowShown(row As DataRow) As Boolean
            Dim Parent As DataRow = Nothing
            While m_Tree.Parents.TryGetValue(row, Parent)
                If Not m_ExpandedIDs.Contains(TreeID(Parent)) Then Return False
                row = Parent
            End While
            Return True
        End Function

        ''' <summary>Hides the rows under collapsed rows; the current row, hidden, gives way to the row it is under.</summary>
        Private Sub ShowTreeRows()
            If m_Tree Is Nothing Then Return
            For i = 0 To MyBase.Rows.Count - 1
                Dim drv = TryCast(MyBase.Rows(i).DataBoundItem, DataRowView)
                If drv Is Nothing Then Continue For
                Dim Shown = IsTreeRowShown(drv.Row)
                If MyBase.Rows(i).Visible = Shown Then Continue For
                If Not Shown AndAlso MyBase.CurrentCell IsNot Nothing AndAlso MyBase.CurrentCell.RowIndex = i Then
                    Dim Above = drv.Row
                    Do
                        Above = m_Tree.Parents(Above)
                    Loop Until IsTreeRowShown(Above)
                    Me.MoveTo(m_Tree.IndexOf(m_View.Cast(Of DataRowView)().First(Function(v) v.Row Is Above)))
                End If
                MyBase.Rows(i).Visible = Shown
            Next
        End Sub

        ''' <summary>Expands the rows above a hidden row, so it shows (as a row found or moved to does).</summary>
        Private Sub ShowTreeRow(position As Integer)
            Dim drv = TryCast(MyBase.Rows(position).DataBoundItem, DataRowView)
            If m_Tree Is Nothing OrElse drv Is Nothing Then Return
            Dim Parent As DataRow = Nothing
            Dim Row = drv.Row
            While m_Tree.Parents.TryGetValue(Row, Parent)
                m_ExpandedIDs.Add(TreeID(Parent))
                Row = Parent
            End While
            Me.ShowTreeRows()
        End Sub

        Private Function IsTreeExpandColumn(columnIndex As Integer) As Boolean
            If m_Tree Is Nothing OrElse columnIndex < 0 Then Return False
            Dim Expand = Me.RootTable.SelfReferencingSettings.ExpandColumn
            Dim dc = If(Expand IsNot Nothing, DgvColumnOf(Expand), Nothing)
            If dc Is Nothing OrElse Not dc.Visible Then dc = MyBase.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault()
            Return dc IsNot Nothing AndAlso dc.Index = columnIndex
        End Function

        ''' <summary>The expand column's cell: indented by its row's depth, after the +/- box of a row with rows under it.</summary>
        Private Function PaintTreeCell(e As DataGridViewCellPaintingEventArgs) As Boolean
            If Not IsTreeExpandColumn(e.ColumnIndex) Then Return False
            Dim drv = TryCast(MyBase.Rows(e.RowIndex).DataBoundItem, DataRowView)
            If drv Is Nothing Then Return False
            Dim Selected = (e.State And DataGridViewElementStates.Selected) <> 0
            Using Back As New SolidBrush(If(Selected, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor))
                e.Graphics.FillRectangle(Back, e.CellBounds)
            End Using
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Border)
            Dim Left = e.CellBounds.X + m_Tree.Levels(drv.Row) * TreeIndent
            If m_Tree.HasChildren.Contains(drv.Row) Then
                Dim Box As New Rectangle(Left + 3, e.CellBounds.Y + (e.CellBounds.Height - 9) \ 2, 8, 8)
                e.Graphics.FillRectangle(Brushes.White, Box)
                e.Graphics.DrawRectangle(Pens.Gray, Box)
                e.Graphics.DrawLine(Pens.Black, Box.X + 2, Box.Y + 4, Box.X + 6, Box.Y + 4)
                If Not m_ExpandedIDs.Contains(TreeID(drv.Row)) Then e.Graphics.DrawLine(Pens.Black, Box.X + 4, Box.Y + 2, Box.X + 4, Box.Y + 6)
            End If
            Dim Text As New Rectangle(Left + TreeIndent, e.CellBounds.Y, Math.Max(e.CellBounds.Right - Left - TreeIndent, 0), e.CellBounds.Height)
            TextRenderer.DrawText(e.Graphics, Convert.ToString(e.FormattedValue), e.CellStyle.Font, Text,
                                  If(Selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            e.Handled = True
            Return True
        End Function

        ''' <summary>A press on a row's +/- box expands or collapses it.</summary>
        Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.RowIndex < 0 OrElse e.Button <> MouseButtons.Left OrElse Not IsTreeExpandColumn(e.ColumnIndex) Then Return
            Dim drv = TryCast(MyBase.Rows(e.RowIndex).DataBoundItem, DataRowView)
            If drv Is Nothing Then Return
            Dim Left = m_Tree.Levels(drv.Row) * TreeIndent
            If e.X >= Left AndAlso e.X < Left + TreeIndent Then
                Dim Row = Me.GetRow(e.RowIndex)
                Row.Expanded = Not Row.Expanded
            End If
        End Sub

    End Class

    ''' <summary>The rows of a self-referencing grid's view in tree order, with each row's depth and the row it is under.</summary>
    Friend Class TreeRows
        Inherits BindingList(Of DataRowView)
        Implements ITypedList

        Private ReadOnly m_Grid As GridEX
        Private ReadOnly m_View As DataView
        Friend ReadOnly Levels As New Dictionary(Of DataRow, Integer)
        Friend ReadOnly Parents As New Dictionary(Of DataRow, DataRow)
        Friend ReadOnly HasChildren As New HashSet(Of DataRow)

        Friend Sub New(grid As GridEX, view As DataView)
            m_Grid = grid
            m_View = view
            Me.AllowNew = False
            Me.AllowRemove = False
            Me.Build()
            AddHandler m_View.ListChanged, AddressOf ViewChanged
        End Sub

        Friend Sub Detach()
            RemoveHandler m_View.ListChanged, AddressOf ViewChanged
        End Sub

        Private Sub Build()
            Dim s = m_Grid.RootTable.SelfReferencingSettings
            Dim Rows = m_View.Cast(Of DataRowView)().ToList()
            Dim ByID As New Dictionary(Of Object, DataRowView)
            For Each r In Rows
                If r(s.ParentDataMember) IsNot DBNull.Value AndAlso Not ByID.ContainsKey(r(s.ParentDataMember)) Then ByID.Add(r(s.ParentDataMember), r)
            Next
            Dim Children As New Dictionary(Of DataRow, List(Of DataRowView))
            Dim Roots As New List(Of DataRowView)
            Levels.Clear() : Parents.Clear() : HasChildren.Clear()
            For Each r In Rows
                Dim Parent As DataRowView = Nothing
                If r(s.ChildDataMember) IsNot DBNull.Value AndAlso ByID.TryGetValue(r(s.ChildDataMember), Parent) AndAlso Parent IsNot r Then
                    If Not Children.ContainsKey(Parent.Row) Then Children.Add(Parent.Row, New List(Of DataRowView))
                    Children(Parent.Row).Add(r)
                    Parents(r.Row) = Parent.Row
                    HasChildren.Add(Parent.Row)
                Else
                    Roots.Add(r)
                End If
            Next
            Me.RaiseListChangedEvents = False
            Me.Clear()
            Dim Pending As New Stack(Of KeyValuePair(Of DataRowView, Integer))
            ' Rows in a loop of parents are shown as roots, after the others.
            For Each Start In Roots.Concat(Rows)
                If Levels.ContainsKey(Start.Row) Then Continue For
                If Not Roots.Contains(Start) Then Parents.Remove(Start.Row)
                Pending.Push(New KeyValuePair(Of DataRowView, Integer)(Start, 0))
                While Pending.Count > 0
                    Dim Item = Pending.Pop()
                    If Levels.ContainsKey(Item.Key.Row) Then Continue While
                    Levels.Add(Item.Key.Row, Item.Value)
                    Me.Add(Item.Key)
                    Dim Under As List(Of DataRowView) = Nothing
                    If Children.TryGetValue(Item.Key.Row, Under) Then
                        For i = Under.Count - 1 To 0 Step -1
                            Pending.Push(New KeyValuePair(Of DataRowView, Integer)(Under(i), Item.Value + 1))
                        Next
                    End If
                End While
            Next
            Me.RaiseListChangedEvents = True
        End Sub

        ' A row changed under the same parent is redrawn; any other change builds the tree again.
        Private Sub ViewChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged AndAlso e.NewIndex >= 0 AndAlso e.NewIndex < m_View.Count Then
                Dim r = m_View(e.NewIndex)
                Dim i = Me.IndexOf(r)
                Dim Parent As DataRow = Nothing
                Dim WasUnder As Object = If(Parents.TryGetValue(r.Row, Parent), Parent(m_Grid.RootTable.SelfReferencingSettings.ParentDataMember), DBNull.Value)
                If i >= 0 AndAlso Object.Equals(WasUnder, r(m_Grid.RootTable.SelfReferencingSettings.ChildDataMember)) Then
                    Me.ResetItem(i)
                    Return
                End If
            End If
            Me.Build()
            Me.ResetBindings()
        End Sub

        Public Function GetItemProperties(listAccessors As PropertyDescriptor()) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
            Return DirectCast(m_View, ITypedList).GetItemProperties(listAccessors)
        End Function

        Public Function GetListName(listAccessors As PropertyDescriptor()) As String Implements ITypedList.GetListName
            Return DirectCast(m_View, ITypedList).GetListName(listAccessors)
        End Function

    End Class

End Namespace
