' Stands in for the Janus WinForms controls (not served): the GridEX grid, written on a DataGridView.
' It binds its DataSource/DataMember through a private DataView, shows the columns of its RootTable,
' sorts by the RootTable's groups and sort keys, filters by its FilterCondition and edits rows in place.
' Group rows, card view and child tables are not drawn: grouped columns only sort the rows; a self-referencing
' table shows as a tree (GridEXTree.vb).
Namespace Windows.GridEX

    Public Delegate Sub RowLoadEventHandler(sender As Object, e As RowLoadEventArgs)

    ''' <summary>The scrolling base of the grid: its scroll bars' state.</summary>
    Public Class ScrollableBase
        Inherits DataGridView

        Public ReadOnly Property HorizontalScroll As ScrollBarState
            Get
                Return New ScrollBarState(Me.HorizontalScrollBar.Visible)
            End Get
        End Property
    End Class

    Public Class ScrollBarState
        Public Sub New(visible As Boolean)
            Me.Visible = visible
        End Sub
        Public ReadOnly Property Visible As Boolean
    End Class

    ''' <summary>The visual style of each area of the grid; only the edit controls' style is set.</summary>
    Public Class GridEXVisualStyleAreas
        Public Property EditControlsStyle As VisualStyle
    End Class

    Public Class GridEX
        Inherits ScrollableBase

        Implements System.ComponentModel.ISupportInitialize


        ' The designer brackets its settings with these; nothing waits on them here.

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        End Sub


        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        End Sub

        Private m_RootTable As GridEXTable
        Private m_DataSource As Object
        Private m_DataMember As String = ""
        Private m_View As DataView
        Private m_BaseFilter As String = ""
        Private m_BaseSort As String = ""
        Private m_UnboundTable As DataTable
        Private m_Binding As Boolean
        Private m_SelectedItems As GridEXSelectedItemCollection
        Private ReadOnly m_RowCache As New Dictionary(Of Integer, GridEXRow)
        Private m_AllowEdit As InheritableBoolean = InheritableBoolean.True
        Private m_AllowAddNew As InheritableBoolean = InheritableBoolean.False
        Private m_AllowDelete As InheritableBoolean = InheritableBoolean.False
        Private m_SelectionMode As SelectionMode = SelectionMode.SingleSelection
        Private m_RowHeaders As InheritableBoolean = InheritableBoolean.False
        Private m_ColumnHeaders As InheritableBoolean = InheritableBoolean.True
        Private m_BorderStyle As BorderStyle = BorderStyle.FixedSingle

        Public Event FormattingRow As RowLoadEventHandler
        Public Event LoadingRow As RowLoadEventHandler
        Public Event CellUpdated As ColumnActionEventHandler
        Public Event UpdatingCell As UpdatingCellEventHandler
        Public Event CellEdited As ColumnActionEventHandler
        Public Event EditingCell As EditingCellEventHandler
        Public Event ColumnButtonClick As ColumnActionEventHandler
        Public Event ColumnHeaderClick As ColumnActionEventHandler
        Public Event RowDoubleClick As RowActionEventHandler
        Public Event SizingColumn As SizingColumnEventHandler
        Public Event RowCheckStateChanging As RowCheckStateChangingEventHandler
        Public Event RowCheckStateChanged As RowCheckStateChangeEventHandler
        Public Event RowExpanded As RowActionEventHandler
        Public Event RowCollapsed As RowActionEventHandler
        Public Event InitCustomEdit As InitCustomEditEventHandler
        Public Event EndCustomEdit As EndCustomEditEventHandler
        Public Event FetchCellToolTipText As FetchCellToolTipTextEventHandler
        Public Event DrawGridArea As DrawGridAreaEventHandler
        ''' <summary>Raised before a row the user added is committed to the data source; Cancel keeps it in edit.</summary>
        Public Event AddingRecord As CancelEventHandler

        Public Sub New()
            MyBase.New()
            Me.AutoGenerateColumns = False
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False
            Me.AllowUserToResizeRows = False
            Me.MultiSelect = False
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MyBase.RowHeadersVisible = False
            Me.BackgroundColor = SystemColors.Window
            Me.EditMode = EditMode.EditOn
        End Sub

#Region "Tables and binding"

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property RootTable As GridEXTable
            Get
                If m_RootTable Is Nothing Then m_RootTable = New GridEXTable()
                If m_RootTable.GridEX Is Nothing Then m_RootTable.AttachTo(Me)
                Return m_RootTable
            End Get
            Set(value As GridEXTable)
                m_RootTable = value
                If value IsNot Nothing Then value.AttachTo(Me)
                Me.BuildColumns()
            End Set
        End Property

        Public Property DesignTimeLayout As GridEXLayout
        Public Property BoundMode As BoundMode = BoundMode.Bound
        Public Property Hierarchical As Boolean
        Public Property SettingsKey As String

        Public Shadows Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                Me.Bind()
            End Set
        End Property

        Public Shadows Property DataMember As String
            Get
                Return m_DataMember
            End Get
            Set(value As String)
                m_DataMember = If(value, "")
                Me.Bind()
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            m_DataSource = dataSource
            m_DataMember = If(dataMember, "")
            Me.Bind()
        End Sub

        ''' <summary>Creates one column per field of the bound list, replacing the RootTable's columns.</summary>
        Public Sub RetrieveStructure()
            Dim list = Me.ResolveList()
            Me.RootTable.Columns.ClearSilently()
            If list Is Nothing Then Return
            For Each p As PropertyDescriptor In ListBindingHelper.GetListItemProperties(list)
                If GetType(IList).IsAssignableFrom(p.PropertyType) Then Continue For
                ' Only values a cell can show: a Font or Control property of a bound object has no cell.
                Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                If Not (t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date) OrElse t Is GetType(Guid) OrElse GetType(Image).IsAssignableFrom(t)) Then Continue For
                Dim c As New GridEXColumn(p.Name) With {.DataMember = p.Name, .Caption = p.DisplayName, .Type = p.PropertyType}
                If p.PropertyType Is GetType(Boolean) Then c.ColumnType = ColumnType.CheckBox
                Me.RootTable.Columns.AddSilently(c)
            Next
            Me.BuildColumns()
        End Sub

        Private Function ResolveList() As IList
            If m_DataSource Is Nothing Then Return Nothing
            Try
                Return TryCast(ListBindingHelper.GetList(m_DataSource, m_DataMember), IList)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        ''' <summary>The DataView the grid shows, or Nothing when it is bound to another kind of list.</summary>
        Friend ReadOnly Property View As DataView
            Get
                Return m_View
            End Get
        End Property

        Private Sub Bind()
            If m_Binding Then Return
            m_Binding = True
            Try
                m_RowCache.Clear()
                Dim list = Me.ResolveList()
                m_View = Nothing
                m_BaseFilter = ""
                m_BaseSort = ""
                Dim source As Object = list
                Dim dv = TryCast(list, DataView)
                If dv IsNot Nothing Then
                    m_BaseFilter = dv.RowFilter
                    m_BaseSort = dv.Sort
                    m_View = New DataView(dv.Table, dv.RowFilter, dv.Sort, dv.RowStateFilter)
                    m_View.AllowNew = dv.AllowNew
                    source = m_View
                ElseIf TypeOf list Is IBindingList AndAlso m_DataSource IsNot Nothing AndAlso TypeOf m_DataSource Is BindingSource Then
                    source = m_DataSource
                End If
                If list IsNot Nothing AndAlso Me.RootTable.Columns.Count = 0 Then Me.RetrieveStructure()
                MyBase.DataSource = Nothing
                Me.BuildColumns()
                If source IsNot Nothing Then
                    Me.ApplyViewSettingsCore()
                    MyBase.DataSource = If(Me.TreeOrView(m_View), source)
                End If
            Finally
                m_Binding = False
            End Try
        End Sub

        ''' <summary>Rebuilds the DataGridView columns from RootTable.Columns.</summary>
        Friend Sub BuildColumns()
            If m_RootTable Is Nothing Then Return
            m_RowCache.Clear()
            MyBase.Columns.Clear()
            Dim ordered = m_RootTable.Columns.Cast(Of GridEXColumn)().OrderBy(Function(c) c.Position).ToList()
            Dim itemProps As PropertyDescriptorCollection = Nothing
            Dim list = If(m_UnboundTable Is Nothing, Me.ResolveList(), Nothing)
            If list IsNot Nothing Then itemProps = ListBindingHelper.GetListItemProperties(list)
            For Each c In ordered
                Dim dc As DataGridViewColumn
                Dim isBool = c.ColumnType = ColumnType.CheckBox OrElse (c.Type Is GetType(Boolean))
                If itemProps IsNot Nothing AndAlso c.Type Is Nothing Then
                    Dim p = itemProps.Find(If(c.DataMember, c.Key), True)
                    If p IsNot Nothing Then c.Type = p.PropertyType : isBool = isBool OrElse p.PropertyType Is GetType(Boolean)
                End If
                If c.ColumnType = ColumnType.Image Then
                    dc = New DataGridViewImageColumn()
                ElseIf isBool Then
                    dc = New DataGridViewCheckBoxColumn() With {.ThreeState = False}
                ElseIf c.HasValueList AndAlso c.ValueList.Count > 0 Then
                    Dim cc As New DataGridViewComboBoxColumn() With {.DisplayMember = "Text", .ValueMember = "Value", .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}
                    For Each v As GridEXValueListItem In c.ValueList
                        cc.Items.Add(v)
                    Next
                    dc = cc
                ElseIf c.DropDown IsNot Nothing Then
                    dc = New DataGridViewComboBoxColumn() With {.CellTemplate = New DropDownCell(), .DataSource = c.DropDown.DataSource, .ValueMember = c.DropDown.ValueMember, .DisplayMember = c.DropDown.DisplayMember, .DisplayStyleForCurrentCellOnly = True}
                Else
                    dc = New DataGridViewTextBoxColumn()
                End If
                dc.Name = c.Key
                If c.BoundMode = ColumnBoundMode.Bound AndAlso m_UnboundTable Is Nothing Then
                    dc.DataPropertyName = If(String.IsNullOrEmpty(c.DataMember), c.Key, c.DataMember)
                ElseIf m_UnboundTable IsNot Nothing Then
                    dc.DataPropertyName = c.Key
                End If
                c.ApplyTo(dc)
                dc.Tag = c
                MyBase.Columns.Add(dc)
            Next
            Me.ApplyEditSettings()
        End Sub

        Friend Function DgvColumnOf(column As GridEXColumn) As DataGridViewColumn
            For Each dc As DataGridViewColumn In MyBase.Columns
                If dc.Tag Is column Then Return dc
            Next
            Return Nothing
        End Function

        Friend Function ColumnOf(dc As DataGridViewColumn) As GridEXColumn
            If dc Is Nothing Then Return Nothing
            Return TryCast(dc.Tag, GridEXColumn)
        End Function

        ''' <summary>Applies the RootTable's groups, sort keys and filter to the bound view.</summary>
        Friend Sub ApplyViewSettings()
            If m_Binding Then Return
            m_RowCache.Clear()
            Me.ApplyViewSettingsCore()
            Me.Invalidate()
        End Sub

        Private Sub ApplyViewSettingsCore()
            If m_View Is Nothing OrElse m_RootTable Is Nothing Then Return
            Dim parts As New List(Of String)
            For Each g As GridEXGroup In m_RootTable.Groups
                If g.Column IsNot Nothing Then parts.Add(SortPart(g.Column, g.SortOrder))
            Next
            For Each k As GridEXSortKey In m_RootTable.SortKeys
                If k.Column IsNot Nothing Then parts.Add(SortPart(k.Column, k.SortOrder))
            Next
            Dim sortText = String.Join(", ", parts.Where(Function(p) p IsNot Nothing).ToArray())
            ' No sort keys: the rows in the bound DataView's own order.
            If sortText = "" Then sortText = m_BaseSort
            Try
                m_View.Sort = sortText
            Catch ex As Exception
                m_View.Sort = ""
            End Try
            Dim filter = m_BaseFilter
            If m_RootTable.FilterCondition IsNot Nothing Then
                Dim f = m_RootTable.FilterCondition.ToRowFilter(m_RootTable)
                If f <> "" Then filter = If(filter = "", f, "(" & filter & ") AND (" & f & ")")
            End If
            Try
                m_View.RowFilter = filter
            Catch ex As Exception
                m_View.RowFilter = m_BaseFilter
            End Try
        End Sub

        Private Function SortPart(c As GridEXColumn, order As SortOrder) As String
            Dim name = If(String.IsNullOrEmpty(c.DataMember), c.Key, c.DataMember)
            If m_View Is Nothing OrElse Not m_View.Table.Columns.Contains(name) Then Return Nothing
            Return "[" & name & "]" & If(order = SortOrder.Descending, " DESC", " ASC")
        End Function

        Public Sub Refetch()
            m_RowCache.Clear()
            If m_View IsNot Nothing Then Me.ApplyViewSettings()
            Me.Invalidate()
        End Sub

        ''' <summary>Commits the row being edited to the data source.</summary>
        Public Function UpdateData() As Boolean
            If Me.IsCurrentCellInEditMode Then Me.EndEdit()
            If MyBase.DataSource IsNot Nothing AndAlso Me.BindingContext IsNot Nothing Then
                Dim cm = TryCast(Me.BindingContext(MyBase.DataSource), CurrencyManager)
                If cm Is Nothing Then Return True
                ' A record the user added in a custom edit is committed once AddingRecord has not cancelled it, as Janus commits it.
                Dim Added = TryCast(If(cm.Position >= 0 AndAlso cm.Position < cm.Count, cm.Current, Nothing), DataRowView)
                If Added IsNot Nothing AndAlso Added Is m_AddedRecord AndAlso Added.IsNew Then
                    Dim args As New CancelEventArgs()
                    RaiseEvent AddingRecord(Me, args)
                    If args.Cancel Then Return False
                End If
                cm.EndCurrentEdit()
            End If
            Return True
        End Function

        ''' <summary>Unbound mode: adds a row holding the given values, one per column in order.</summary>
        Public Function AddItem(ParamArray values As Object()) As GridEXRow
            If values IsNot Nothing AndAlso values.Length = 1 AndAlso TypeOf values(0) Is Object() Then values = DirectCast(values(0), Object())
            If m_UnboundTable Is Nothing Then
                m_UnboundTable = New DataTable("Unbound")
                For Each c As GridEXColumn In Me.RootTable.Columns
                    m_UnboundTable.Columns.Add(c.Key, GetType(Object))
                Next
                m_DataSource = m_UnboundTable
                m_DataMember = ""
                Me.BuildColumns()
                m_View = New DataView(m_UnboundTable)
                MyBase.DataSource = m_View
            End If
            Dim r = m_UnboundTable.NewRow()
            For i = 0 To Math.Min(values.Length, m_UnboundTable.Columns.Count) - 1
                r(i) = If(values(i), DBNull.Value)
            Next
            m_UnboundTable.Rows.Add(r)
            Return Me.GetRow(MyBase.Rows.Count - 1)
        End Function

        Public Sub ClearItems()
            If m_UnboundTable IsNot Nothing Then m_UnboundTable.Rows.Clear()
            m_RowCache.Clear()
        End Sub

#End Region

#Region "Settings"

        Public Property AllowEdit As InheritableBoolean
            Get
                Return m_AllowEdit
            End Get
            Set(value As InheritableBoolean)
                m_AllowEdit = value
                Me.ApplyEditSettings()
            End Set
        End Property

        Public Property AllowAddNew As InheritableBoolean
            Get
                Return m_AllowAddNew
            End Get
            Set(value As InheritableBoolean)
                m_AllowAddNew = value
                Me.ApplyEditSettings()
            End Set
        End Property

        Public Property AllowDelete As InheritableBoolean
            Get
                Return m_AllowDelete
            End Get
            Set(value As InheritableBoolean)
                m_AllowDelete = value
                Me.ApplyEditSettings()
            End Set
        End Property

        Private Sub ApplyEditSettings()
            MyBase.ReadOnly = (m_AllowEdit = InheritableBoolean.False)
            If Not MyBase.ReadOnly Then
                For Each dc As DataGridViewColumn In MyBase.Columns
                    Dim c = ColumnOf(dc)
                    If c IsNot Nothing Then dc.ReadOnly = c.IsReadOnly
                Next
            End If
            Me.AllowUserToAddRows = (m_AllowAddNew = InheritableBoolean.True) AndAlso (m_View Is Nothing OrElse m_View.AllowNew)
            Me.AllowUserToDeleteRows = (m_AllowDelete = InheritableBoolean.True)
        End Sub

        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return m_SelectionMode
            End Get
            Set(value As SelectionMode)
                m_SelectionMode = value
                Me.MultiSelect = (value = SelectionMode.MultipleSelection)
            End Set
        End Property

        Public Property RowHeaders As InheritableBoolean
            Get
                Return m_RowHeaders
            End Get
            Set(value As InheritableBoolean)
                m_RowHeaders = value
                MyBase.RowHeadersVisible = (value = InheritableBoolean.True)
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return m_ColumnHeaders
            End Get
            Set(value As InheritableBoolean)
                m_ColumnHeaders = value
                MyBase.ColumnHeadersVisible = (value <> InheritableBoolean.False)
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return m_BorderStyle
            End Get
            Set(value As BorderStyle)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        ''' <summary>Read: whether a cell is being edited now, as the callers ask it; set: whether cells may be edited.</summary>
        Public Shadows Property EditMode As EditMode
            Get
                Return If(Me.IsCurrentCellInEditMode, EditMode.EditOn, EditMode.EditOff)
            End Get
            Set(value As EditMode)
                MyBase.EditMode = If(value = EditMode.EditOff, DataGridViewEditMode.EditProgrammatically, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property

        Public Property ColumnAutoResize As Boolean
            Get
                Return Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End Get
            Set(value As Boolean)
                Me.AutoSizeColumnsMode = If(value, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        Public Property AutomaticSort As Boolean = True
        Public Property CellToolTip As CellToolTip
        Public Property EnterKeyBehavior As EnterKeyBehavior
        Public Property ErrorImageIndex As Integer = -1
        Public Property FlatBorderColor As Color
        Public Property GridLineColor As Color
        Public Property GridLineStyle As GridLineStyle
        Public Property GroupRowFormatStyle As New GridEXFormatStyle()
        Public Property GroupTotals As GroupTotals
        Public Property HasEditorsControlStyle As Boolean
        Public Property ImageList As ImageList
        Public ReadOnly Property VisualStyleAreas As New GridEXVisualStyleAreas()
        Public ReadOnly Property DropDowns As New GridEXDropDownCollection

        Public Event ColumnMoved As ColumnActionEventHandler
        Public Event SortKeysChanged As EventHandler

        Public ReadOnly Property CurrentTable As GridEXTable
            Get
                Return Me.RootTable
            End Get
        End Property

        Public ReadOnly Property Tables As List(Of GridEXTable)
            Get
                Return New List(Of GridEXTable) From {Me.RootTable}
            End Get
        End Property

        ''' <summary>The text box of the cell being edited (Nothing when no text cell is in edit).</summary>
        Public ReadOnly Property EditTextBox As TextBox
            Get
                Return TryCast(Me.EditingControl, TextBox)
            End Get
        End Property

        Public Sub AutoSizeColumns()
            Me.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End Sub

        ''' <summary>Deletes the selected rows (the current one where none is selected).</summary>
        Public Sub Delete()
            Dim rows = Me.SelectedItems.Cast(Of GridEXSelectedItem)().Select(Function(i) Me.GetRow(i.Position)).ToList()
            For Each r In rows
                r.Delete()
            Next
        End Sub

        ''' <summary>Sets a cell of the current row.</summary>
        Public Sub SetValue(column As GridEXColumn, value As Object)
            Dim r = Me.CurrentRow
            If r IsNot Nothing Then r.Cells(column).Value = value
        End Sub

        Public Sub SetValue(columnKey As String, value As Object)
            Me.SetValue(Me.RootTable.Columns(columnKey), value)
        End Sub

        Public Function GetValue(column As GridEXColumn) As Object
            Dim r = Me.CurrentRow
            Return If(r Is Nothing, Nothing, r.Cells(column).Value)
        End Function

        Public Function GetValue(columnKey As String) As Object
            Return Me.GetValue(Me.RootTable.Columns(columnKey))
        End Function

        ''' <summary>The selected rows as tab-separated text, one line each, the visible columns in order.</summary>
        Public Function GetClipString() As String
            Dim cols = MyBase.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim sb As New System.Text.StringBuilder()
            For Each item As GridEXSelectedItem In Me.SelectedItems
                Dim dr = MyBase.Rows(item.Position)
                sb.AppendLine(String.Join(vbTab, cols.Select(Function(c) Convert.ToString(dr.Cells(c.Index).FormattedValue)).ToArray()))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The rows (all, or the selected ones) as text, optionally with the column captions first.</summary>
        Public Function GetClipString(selectedRowsOnly As Boolean, includeHeaders As Boolean, columnSeparator As Char, rowSeparator As Char) As String
            Dim cols = MyBase.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim sb As New System.Text.StringBuilder()
            If includeHeaders Then sb.Append(String.Join(columnSeparator, cols.Select(Function(c) c.HeaderText).ToArray())).Append(rowSeparator)
            Dim positions As IEnumerable(Of Integer)
            If selectedRowsOnly Then
                positions = Me.SelectedItems.Cast(Of GridEXSelectedItem)().Select(Function(i) i.Position)
            Else
                positions = Enumerable.Range(0, MyBase.Rows.Count)
            End If
            For Each p As Integer In positions
                Dim dr = MyBase.Rows(p)
                sb.Append(String.Join(columnSeparator, cols.Select(Function(c) Convert.ToString(dr.Cells(c.Index).FormattedValue)).ToArray())).Append(rowSeparator)
            Next
            Return sb.ToString()
        End Function

        Public Sub SuspendBinding()
            Me.SuspendLayout()
        End Sub

        Public Sub ResumeBinding()
            Me.ResumeLayout()
            Me.Refetch()
        End Sub

        Protected Overrides Sub OnColumnDisplayIndexChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDisplayIndexChanged(e)
            Dim c = ColumnOf(e.Column)
            If c Is Nothing Then Return
            c.SetPositionSilently(e.Column.DisplayIndex)
            RaiseEvent ColumnMoved(Me, New ColumnActionEventArgs(c))
        End Sub

        Friend Sub RaiseSortKeysChanged()
            RaiseEvent SortKeysChanged(Me, EventArgs.Empty)
        End Sub
        Public Property AlternatingColors As Boolean
        Public Property GroupByBoxVisible As Boolean
        Public Property ExpandableGroups As InheritableBoolean
        Public Property AcceptsEscape As Boolean
        Public Property AllowCardSizing As Boolean
        Public Property AllowColumnDrag As Boolean
        Public Property AutoEdit As Boolean
        Public Property BackgroundImageDrawMode As BackgroundImageDrawMode
        Public Property CellSelectionMode As CellSelectionMode
        Public Property FocusCellDisplayMode As FocusCellDisplayMode
        Public Property FocusStyle As FocusStyle
        Public Property HideSelection As HideSelection
        Public Property NewRowPosition As NewRowPosition
        Public Shadows Property ScrollBars As ScrollBars
        Public Property UpdateMode As UpdateMode
        Public Property ThemedAreas As ThemedArea
        Public Property VisualStyle As VisualStyle
        Public Property TotalRow As InheritableBoolean
        Public Property GroupIndent As Integer
        Public Property FrozenColumns As Integer
        Public Property TotalRowPosition As Object
        Public Property EditorsControlStyle As New ControlStyle()
        Public Property ControlStyle As New ControlStyle()
        Public Property RowFormatStyle As New GridEXFormatStyle()
        Public Property AlternatingRowFormatStyle As New GridEXFormatStyle()
        Public Property HeaderFormatStyle As New GridEXFormatStyle()
        Public Property SelectedFormatStyle As New GridEXFormatStyle()
        Public Property SelectedInactiveFormatStyle As New GridEXFormatStyle()
        Public Property FocusCellFormatStyle As New GridEXFormatStyle()
        Public Property TableHeaderFormatStyle As New GridEXFormatStyle()

#End Region

#Region "Rows and positions"

        ''' <summary>Position of the current row (-1 where there is none).</summary>
        Public Property Row As Integer
            Get
                If MyBase.CurrentCell Is Nothing Then Return -1
                Return MyBase.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                Me.MoveTo(value)
            End Set
        End Property

        Public Shadows ReadOnly Property CurrentRow As GridEXRow
            Get
                Dim p = Me.Row
                If p < 0 Then Return Nothing
                Return Me.GetRow(p)
            End Get
        End Property

        Public Property CurrentColumn As GridEXColumn
            Get
                If MyBase.CurrentCell Is Nothing Then Return Nothing
                Return ColumnOf(MyBase.Columns(MyBase.CurrentCell.ColumnIndex))
            End Get
            Set(value As GridEXColumn)
                Dim dc = DgvColumnOf(value)
                If dc Is Nothing OrElse Not dc.Visible Then Return
                Dim r = Math.Max(Me.Row, 0)
                If r < MyBase.Rows.Count Then MyBase.CurrentCell = MyBase.Rows(r).Cells(dc.Index)
            End Set
        End Property

        ''' <summary>The rows shown, the new record row of a grid that adds records among them; RecordCount counts the records.</summary>
        Public Shadows ReadOnly Property RowCount As Integer
            Get
                Return MyBase.Rows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return MyBase.Rows.Count - If(MyBase.AllowUserToAddRows AndAlso MyBase.Rows.Count > 0, 1, 0)
            End Get
        End Property

        Public Function GetRow() As GridEXRow
            Return Me.CurrentRow
        End Function

        Public Function GetRow(position As Integer) As GridEXRow
            If position < 0 OrElse position >= MyBase.Rows.Count Then Return Nothing
            Dim r As GridEXRow = Nothing
            If Not m_RowCache.TryGetValue(position, r) OrElse Not r.IsFor(MyBase.Rows(position)) Then
                r = New GridEXRow(Me, position)
                m_RowCache(position) = r
            End If
            Return r
        End Function

        Public Function GetRows() As GridEXRow()
            Return Enumerable.Range(0, Me.RecordCount).Select(Function(i) Me.GetRow(i)).ToArray()
        End Function

        Public Function GetDataRows() As GridEXRow()
            Return Me.GetRows()
        End Function

        Public Function GetCheckedRows() As GridEXRow()
            Return Me.GetRows().Where(Function(r) r.IsChecked).ToArray()
        End Function

        Public Sub CheckAllRecords()
            For Each r In Me.GetRows()
                r.IsChecked = True
            Next
        End Sub

        Public Sub UnCheckAllRecords()
            For Each r In Me.GetRows()
                r.IsChecked = False
            Next
        End Sub

        Public ReadOnly Property SelectedItems As GridEXSelectedItemCollection
            Get
                If m_SelectedItems Is Nothing Then m_SelectedItems = New GridEXSelectedItemCollection(Me)
                Return m_SelectedItems
            End Get
        End Property

        Public Function MoveTo(position As Integer) As Boolean
            If position < 0 OrElse position >= MyBase.Rows.Count Then Return False
            If Not MyBase.Rows(position).Visible Then Me.ShowTreeRow(position)
            Dim col = If(MyBase.CurrentCell IsNot Nothing, MyBase.CurrentCell.ColumnIndex, FirstVisibleColumnIndex())
            If col < 0 Then Return False
            MyBase.CurrentCell = MyBase.Rows(position).Cells(col)
            If Not Me.MultiSelect OrElse Not MyBase.Rows(position).Selected Then
                MyBase.ClearSelection()
                MyBase.Rows(position).Selected = True
            End If
            Return True
        End Function

        Public Function MoveTo(row As GridEXRow) As Boolean
            If row Is Nothing Then Return False
            Return Me.MoveTo(row.Position)
        End Function

        Private Function FirstVisibleColumnIndex() As Integer
            For Each dc As DataGridViewColumn In MyBase.Columns
                If dc.Visible Then Return dc.Index
            Next
            Return -1
        End Function

        Public Function MoveFirst() As Boolean
            Return Me.MoveTo(0)
        End Function

        Public Function MoveLast() As Boolean
            Return Me.MoveTo(Me.RecordCount - 1)
        End Function

        Public Function MoveNext() As Boolean
            Return Me.MoveTo(Me.Row + 1)
        End Function

        Public Function MovePrevious() As Boolean
            Return Me.MoveTo(Me.Row - 1)
        End Function

        Public Sub EnsureVisible()
            Me.EnsureVisible(Me.Row)
        End Sub

        Public Sub EnsureVisible(position As Integer)
            If position < 0 OrElse position >= MyBase.Rows.Count Then Return
            If Not MyBase.Rows(position).Displayed Then
                Try
                    MyBase.FirstDisplayedScrollingRowIndex = position
                Catch ex As InvalidOperationException
                End Try
            End If
        End Sub

        ''' <summary>Scrolls the row at position, and the column, into view.</summary>
        Public Sub EnsureVisible(position As Integer, column As GridEXColumn)
            Me.EnsureVisible(position)
            If column Is Nothing OrElse position < 0 OrElse position >= MyBase.Rows.Count Then Return
            Dim dc = MyBase.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) String.Equals(c.Name, column.Key, StringComparison.OrdinalIgnoreCase))
            If dc IsNot Nothing AndAlso dc.Visible AndAlso Not dc.Frozen Then
                Try
                    MyBase.FirstDisplayedScrollingColumnIndex = dc.Index
                Catch ex As InvalidOperationException
                End Try
            End If
        End Sub

        Public Property FirstRow As Integer
            Get
                Return Math.Max(MyBase.FirstDisplayedScrollingRowIndex, 0)
            End Get
            Set(value As Integer)
                Me.EnsureVisible(value)
            End Set
        End Property

        Public ReadOnly Property LastVisibleRow(Optional includePartialRow As Boolean = False) As Integer
            Get
                Return Me.FirstRow + Math.Max(MyBase.DisplayedRowCount(includePartialRow) - 1, 0)
            End Get
        End Property

        Public Property VerticalScrollPosition As Integer
            Get
                Return Math.Max(MyBase.FirstDisplayedScrollingRowIndex, 0)
            End Get
            Set(value As Integer)
                Me.EnsureVisible(value)
            End Set
        End Property

        Public Shadows Property HorizontalScrollPosition As Integer
            Get
                Return MyBase.HorizontalScrollingOffset
            End Get
            Set(value As Integer)
                Try
                    MyBase.HorizontalScrollingOffset = Math.Max(value, 0)
                Catch ex As ArgumentOutOfRangeException
                End Try
            End Set
        End Property

        ''' <summary>Moves to the next row (from startRow on, in the direction given) whose value in the column meets the condition.</summary>
        Public Function Find(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object, startRow As Integer, direction As Integer) As Boolean
            Return Me.Find(column, conditionOperator, value1, Nothing, startRow, direction)
        End Function

        Public Function Find(column As GridEXColumn, conditionOperator As ConditionOperator, value1 As Object, value2 As Object, startRow As Integer, direction As Integer) As Boolean
            If column Is Nothing Then Return False
            Dim cond As New GridEXFilterCondition(column, conditionOperator, value1, value2)
            Dim stepBy = If(direction < 0, -1, 1)
            Dim i = Math.Max(startRow, 0)
            While i >= 0 AndAlso i < Me.RecordCount
                If cond.Evaluate(Me.GetRow(i)) Then Return Me.MoveTo(i)
                i += stepBy
            End While
            Return False
        End Function

        ''' <summary>Moves to the next row (from startRow on, in the direction given) that meets the condition.</summary>
        Public Function Find(condition As GridEXFilterCondition, startRow As Integer, direction As Integer) As Boolean
            If condition Is Nothing Then Return False
            Dim stepBy = If(direction < 0, -1, 1)
            Dim i = If(startRow < 0, If(stepBy > 0, 0, Me.RecordCount - 1), startRow)
            While i >= 0 AndAlso i < Me.RecordCount
                If condition.Evaluate(Me.GetRow(i)) Then Return Me.MoveTo(i)
                i += stepBy
            End While
            Return False
        End Function

        ''' <summary>The grid row showing a bound item (a DataRowView, or the DataRow behind one).</summary>
        Public Function GetRow(dataItem As Object) As GridEXRow
            If dataItem Is Nothing Then Return Nothing
            ' A DataRowView of the view the grid was given stands for its row (the grid shows its own copy of that view).
            If TypeOf dataItem Is DataRowView Then dataItem = DirectCast(dataItem, DataRowView).Row
            For i = 0 To MyBase.Rows.Count - 1
                Dim item = MyBase.Rows(i).DataBoundItem
                If item Is dataItem Then Return Me.GetRow(i)
                Dim drv = TryCast(item, DataRowView)
                If drv IsNot Nothing AndAlso drv.Row Is dataItem Then Return Me.GetRow(i)
            Next
            Return Nothing
        End Function

        Public Sub ExpandRecords()
            Me.SetAllTreeRowsExpanded(True)
        End Sub

        Public Sub CollapseRecords()
            Me.SetAllTreeRowsExpanded(False)
        End Sub

        Public Sub ExpandGroups()
        End Sub

        Public Sub CollapseGroups()
        End Sub

#End Region

#Region "Hit testing"

        Public Shadows Function HitTest() As GridArea
            Dim p = Me.PointToClient(Control.MousePosition)
            Return Me.HitTest(p.X, p.Y)
        End Function

        Public Shadows Function HitTest(x As Integer, y As Integer) As GridArea
            Dim h = MyBase.HitTest(x, y)
            Select Case h.Type
                Case DataGridViewHitTestType.Cell : Return GridArea.Cell
                Case DataGridViewHitTestType.ColumnHeader : Return GridArea.ColumnHeader
                Case DataGridViewHitTestType.RowHeader : Return GridArea.RowHeader
                Case DataGridViewHitTestType.TopLeftHeader : Return GridArea.ColumnHeaders
                Case Else : Return GridArea.Nowhere
            End Select
        End Function

        Public Function ColumnFromPoint() As GridEXColumn
            Dim p = Me.PointToClient(Control.MousePosition)
            Return Me.ColumnFromPoint(p.X, p.Y)
        End Function

        Public Function ColumnFromPoint(x As Integer, y As Integer) As GridEXColumn
            Dim h = MyBase.HitTest(x, y)
            If h.ColumnIndex < 0 Then Return Nothing
            Return ColumnOf(MyBase.Columns(h.ColumnIndex))
        End Function

        Public Function RowPositionFromPoint() As Integer
            Dim p = Me.PointToClient(Control.MousePosition)
            Return Me.RowPositionFromPoint(p.X, p.Y)
        End Function

        Public Function RowPositionFromPoint(x As Integer, y As Integer) As Integer
            Return MyBase.HitTest(x, y).RowIndex
        End Function

#End Region

#Region "Events from the DataGridView"

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            m_RowCache.Clear()
            Me.ShowTreeRows()
            MyBase.OnDataBindingComplete(e)
        End Sub

        Protected Overrides Sub OnSorted(e As EventArgs)
            ' A header click sorted the view: keep the RootTable's sort keys in step.
            m_RowCache.Clear()
            If MyBase.SortedColumn IsNot Nothing AndAlso ColumnOf(MyBase.SortedColumn) IsNot Nothing Then
                Me.RootTable.SortKeys.ClearSilently()
                Me.RootTable.SortKeys.AddSilently(New GridEXSortKey(ColumnOf(MyBase.SortedColumn), If(MyBase.SortOrder = System.Windows.Forms.SortOrder.Descending, SortOrder.Descending, SortOrder.Ascending)))
                Me.RaiseSortKeysChanged()
            End If
            MyBase.OnSorted(e)
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            Dim c = If(e.ColumnIndex >= 0, ColumnOf(MyBase.Columns(e.ColumnIndex)), Nothing)
            If c IsNot Nothing Then RaiseEvent ColumnHeaderClick(Me, New ColumnActionEventArgs(c))
            If Me.AutomaticSort Then MyBase.OnColumnHeaderMouseClick(e)
        End Sub

        Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnAdded(e)
            e.Column.SortMode = If(Me.AutomaticSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.Programmatic)
        End Sub

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim r = Me.GetRow(e.RowIndex)
            If r Is Nothing Then Return
            r.EnsureFormatted()
            If Me.AlternatingColors AndAlso e.RowIndex Mod 2 = 1 Then Me.AlternatingRowFormatStyle.ApplyTo(e.CellStyle)
            If r.RowStyle IsNot Nothing Then r.RowStyle.ApplyTo(e.CellStyle)
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c IsNot Nothing Then
                Dim cell = r.Cells(c)
                If cell.FormatStyle IsNot Nothing Then cell.FormatStyle.ApplyTo(e.CellStyle)
                ' Its FormatString is a composite format ("{0:d}"), given the value as String.Format gives it.
                If c.FormatMode = FormatMode.UseStringFormat AndAlso c.FormatString <> "" AndAlso e.Value IsNot Nothing AndAlso e.Value IsNot DBNull.Value Then
                    e.Value = String.Format(c.FormatString, e.Value)
                    e.FormattingApplied = True
                End If
                If cell.TextOverride IsNot Nothing Then
                    e.Value = cell.TextOverride
                    e.FormattingApplied = True
                End If
                If cell.ToolTipText IsNot Nothing Then MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = cell.ToolTipText
            End If
        End Sub

        Friend Sub RaiseFormatting(row As GridEXRow)
            Dim e As New RowLoadEventArgs(row)
            RaiseEvent LoadingRow(Me, e)
            RaiseEvent FormattingRow(Me, e)
        End Sub

        Protected Overrides Sub OnCellToolTipTextNeeded(e As DataGridViewCellToolTipTextNeededEventArgs)
            MyBase.OnCellToolTipTextNeeded(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c Is Nothing Then Return
            If c.CellToolTip = CellToolTip.UseToolTipText AndAlso c.ToolTipText IsNot Nothing Then e.ToolTipText = c.ToolTipText
            Dim args As New FetchCellToolTipTextEventArgs(Me.GetRow(e.RowIndex).Cells(c), e.ToolTipText)
            RaiseEvent FetchCellToolTipText(Me, args)
            e.ToolTipText = args.Text
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c IsNot Nothing Then
                Dim args As New EditingCellEventArgs(c, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                RaiseEvent EditingCell(Me, args)
                e.Cancel = args.Cancel
                If Not e.Cancel AndAlso c.EditType = EditType.Custom Then
                    e.Cancel = True
                    Me.BeginCustomEdit(e.RowIndex, e.ColumnIndex, c)
                End If
            End If
            MyBase.OnCellBeginEdit(e)
        End Sub

        Private m_CustomEdit As EndCustomEditEventArgs
        Private m_CustomEditCancelled As Boolean
        Private m_AddedRecord As Object

        ' A Custom column: the InitCustomEdit handler hands a control, shown over the cell until it loses focus.
        Private Sub BeginCustomEdit(rowIndex As Integer, columnIndex As Integer, column As GridEXColumn)
            If m_CustomEdit IsNot Nothing Then Return
            Dim row = Me.GetRow(rowIndex)
            Dim init As New InitCustomEditEventArgs(row, column, row.Cells(column).Value, Char.MinValue)
            RaiseEvent InitCustomEdit(Me, init)
            If init.Cancel OrElse init.EditControl Is Nothing Then Return
            Dim ctl = init.EditControl
            m_CustomEdit = New EndCustomEditEventArgs(row, column, ctl, init.Value)
            ctl.Bounds = Me.GetCellDisplayRectangle(columnIndex, rowIndex, False)
            Me.Controls.Add(ctl)
            AddHandler ctl.Leave, AddressOf CustomEditLeave
            ctl.Focus()
        End Sub

        Private Sub CustomEditLeave(sender As Object, e As EventArgs)
            Dim args = m_CustomEdit
            If args Is Nothing Then Return
            m_CustomEdit = Nothing
            RemoveHandler args.EditControl.Leave, AddressOf CustomEditLeave
            Me.Controls.Remove(args.EditControl)
            RaiseEvent EndCustomEdit(Me, args)
            If args.DataChanged AndAlso Not m_CustomEditCancelled Then
                Dim row = args.Row
                ' A value given in the new record row adds the record first, as Janus adds it once the user edits that row.
                If row.RowType = RowType.NewRecord Then MyBase.OnUserAddedRow(New DataGridViewRowEventArgs(row.DgvRow)) : row = Me.GetRow(row.Position) : m_AddedRecord = row.DataRow
                row.Cells(args.Column).Value = args.Value
                RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(args.Column))
                RaiseEvent CellEdited(Me, New ColumnActionEventArgs(args.Column))
            End If
        End Sub

        ' A record is added once the user edits the new row, as the Janus grid adds it; Mono's grid would add one
        ' whenever the current cell only moves onto that row (as when bound rows change), leaving it pending in the list.
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
            If Me.IsCurrentCellInEditMode OrElse Me.IsCurrentCellDirty Then MyBase.OnUserAddedRow(e)
        End Sub

        Protected Overrides Sub OnRowValidating(e As DataGridViewCellCancelEventArgs)
            MyBase.OnRowValidating(e)
            If e.Cancel OrElse e.RowIndex < 0 OrElse e.RowIndex >= MyBase.Rows.Count Then Return
            Dim view = TryCast(MyBase.Rows(e.RowIndex).DataBoundItem, DataRowView)
            If view IsNot Nothing AndAlso view.IsNew Then
                Dim args As New CancelEventArgs()
                RaiseEvent AddingRecord(Me, args)
                e.Cancel = args.Cancel
            End If
        End Sub

        Protected Overrides Sub OnCellValidating(e As DataGridViewCellValidatingEventArgs)
            MyBase.OnCellValidating(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not Me.IsCurrentCellInEditMode Then Return
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c Is Nothing Then Return
            Dim args As New UpdatingCellEventArgs(c, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, e.FormattedValue)
            RaiseEvent UpdatingCell(Me, args)
            e.Cancel = args.Cancel
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c IsNot Nothing Then RaiseEvent CellEdited(Me, New ColumnActionEventArgs(c))
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            m_RowCache.Remove(e.RowIndex)
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c IsNot Nothing Then RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(c))
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            ' Check boxes commit at once, as Janus does.
            If Me.IsCurrentCellDirty AndAlso TypeOf MyBase.CurrentCell Is DataGridViewCheckBoxCell Then Me.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        ' A drop-down cell's list opens on F4 (or Alt+Down), and while open takes the arrows (its editor has them first)
        ' and closes on Enter or Escape keeping the item picked, as Janus does: Mono's grid has no F4 and moves the row.
        ' Whether the list was open is read before the editor has the key (it closes itself on Enter).
        Private m_ListOpen As Boolean

        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            Dim Combo = TryCast(Me.EditingControl, ComboBox)
            m_ListOpen = Combo IsNot Nothing AndAlso Combo.DroppedDown
            ' The character of a key that began a Custom cell's edit goes on to its editor's innermost active control, as Mono's grid
            ' hands its own editor its keys: it comes to the grid after its key (the editor then having the focus), and was lost.
            If m.Msg = &H102 AndAlso m_CustomEdit IsNot Nothing Then
                Dim Editor = m_CustomEdit.EditControl
                Do While TryCast(Editor, ContainerControl)?.ActiveControl IsNot Nothing : Editor = DirectCast(Editor, ContainerControl).ActiveControl : Loop
                Dim Typed = Message.Create(Editor.Handle, m.Msg, m.WParam, m.LParam)
                GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Editor, New Object() {Typed})
                Return True
            End If
            Return MyBase.ProcessKeyEventArgs(m)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            Dim Combo = TryCast(Me.EditingControl, ComboBox), WasOpen = m_ListOpen
            m_ListOpen = False
            If TypeOf MyBase.CurrentCell Is DropDownCell AndAlso (e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up))) Then
                If Combo Is Nothing AndAlso Me.BeginEdit(True) Then Combo = TryCast(Me.EditingControl, ComboBox)
                If Combo IsNot Nothing Then Combo.DroppedDown = Not Combo.DroppedDown
                Return True
            End If
            If Combo IsNot Nothing AndAlso (Combo.DroppedDown OrElse WasOpen) Then
                Select Case e.KeyCode
                    Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                        Return True
                    Case Keys.Enter, Keys.Escape
                        Combo.DroppedDown = False
                        Return True
                End Select
            End If
            ' Tab or Enter in a Custom cell's editor leaves it, the grid taking the focus back (which stores its value), as
            ' Janus does: Mono's grid moved its current cell and left the editor open.
            If m_CustomEdit IsNot Nothing AndAlso (e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Enter) Then Me.Focus()
            ' Escape in it ends the edit only, the cell keeping its value from before, as Janus does: the form's Cancel button had
            ' the key and closed the form.
            If m_CustomEdit IsNot Nothing AndAlso e.KeyCode = Keys.Escape Then m_CustomEditCancelled = True : Me.Focus() : m_CustomEditCancelled = False : Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            Dim c = If(e.ColumnIndex >= 0, ColumnOf(MyBase.Columns(e.ColumnIndex)), Nothing)
            ' A click on a Custom check box cell's box begins its edit and goes on to its editor, so one click ticks it, as in
            ' Janus: Mono's cell ticked only itself, outside any edit, so the tick was drawn but never stored.
            If c IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso c.EditType = EditType.Custom AndAlso TypeOf MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewCheckBoxCell Then
                Me.BeginEdit(False)
                If m_CustomEdit IsNot Nothing Then Me.InvokeOnClick(m_CustomEdit.EditControl, EventArgs.Empty)
                Return
            End If
            MyBase.OnCellContentClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            If c IsNot Nothing AndAlso c.ButtonStyle <> ButtonStyle.NoButton Then RaiseEvent ColumnButtonClick(Me, New ColumnActionEventArgs(c))
        End Sub

        ' A right-click on a selected row keeps the rows selected, as in Windows, for the menu it opens to act on them, and a
        ' Ctrl+click adds the row to them (or takes it out): Mono's grid selects the clicked row alone on any button, as does
        ' the current column moved to the clicked cell (its Ctrl toggle then took that row out again).
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim Ctrl = e.Button = MouseButtons.Left AndAlso Me.MultiSelect AndAlso (Control.ModifierKeys And Keys.Control) = Keys.Control
            Dim Kept = If(e.Button = MouseButtons.Right OrElse Ctrl, MyBase.SelectedRows.Cast(Of DataGridViewRow)().ToList(), New List(Of DataGridViewRow))
            Dim Clicked = MyBase.HitTest(e.X, e.Y).RowIndex
            MyBase.OnMouseDown(e)
            If Ctrl OrElse Kept.Any(Function(r) r.Index = Clicked) Then Kept.ForEach(Sub(r) r.Selected = True)
            If Ctrl AndAlso Clicked >= 0 Then MyBase.Rows(Clicked).Selected = Not Kept.Any(Function(r) r.Index = Clicked)
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex >= 0 Then RaiseEvent RowDoubleClick(Me, New RowActionEventArgs(Me.GetRow(e.RowIndex)))
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Dim c = ColumnOf(e.Column)
            If c Is Nothing Then Return
            ' Janus raises SizingColumn as the user drags a column's edge, not when the code sets its Width.
            Dim SetByCode As Boolean = e.Column.Width = Math.Max(c.Width, e.Column.MinimumWidth)
            c.SetWidthSilently(e.Column.Width)
            If Not SetByCode Then RaiseEvent SizingColumn(Me, New SizingColumnEventArgs(c, e.Column.Width))
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            ' The value typed does not fit the column: keep the cell in edit, as Janus does, without a dialog.
            e.ThrowException = False
            MyBase.OnDataError(False, e)
        End Sub

        Friend Sub RaiseRowCheckStateChanging(e As RowCheckStateChangingEventArgs)
            RaiseEvent RowCheckStateChanging(Me, e)
        End Sub

        Friend Sub RaiseRowCheckStateChanged(row As GridEXRow)
            RaiseEvent RowCheckStateChanged(Me, New RowCheckStateChangeEventArgs(row))
        End Sub

        Friend Sub RaiseRowExpandState(row As GridEXRow, expanded As Boolean)
            If expanded Then
                RaiseEvent RowExpanded(Me, New RowActionEventArgs(row))
            Else
                RaiseEvent RowCollapsed(Me, New RowActionEventArgs(row))
            End If
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c = ColumnOf(MyBase.Columns(e.ColumnIndex))
            If c Is Nothing OrElse Me.PaintTreeCell(e) Then Return
            Using back As New SolidBrush(e.CellStyle.BackColor)
                Dim args As New DrawGridAreaEventArgs(e.Graphics, e.CellBounds, GridArea.Cell, Me.GetRow(e.RowIndex), c, back)
                RaiseEvent DrawGridArea(Me, args)
                e.Handled = args.Handled
            End Using
        End Sub

        Private ReadOnly m_Checked As New HashSet(Of Object)

        Friend Function IsRowChecked(row As GridEXRow) As Boolean
            Return row.DataRow IsNot Nothing AndAlso m_Checked.Contains(CheckKey(row))
        End Function

        Friend Sub SetRowChecked(row As GridEXRow, value As Boolean)
            If row.DataRow Is Nothing Then Return
            If value Then m_Checked.Add(CheckKey(row)) Else m_Checked.Remove(CheckKey(row))
            Me.InvalidateRow(row.Position)
        End Sub

        Private Shared Function CheckKey(row As GridEXRow) As Object
            Dim drv = TryCast(row.DataRow, DataRowView)
            Return If(drv IsNot Nothing, CObj(drv.Row), row.DataRow)
        End Function

        Friend Sub ForgetRows()
            m_RowCache.Clear()
        End Sub

#End Region

    End Class

End Namespace
