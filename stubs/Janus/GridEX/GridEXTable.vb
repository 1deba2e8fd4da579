' Stands in for the Janus WinForms controls (not served): GridEXTable, the column/sort/group/filter set of a GridEX.
Namespace Windows.GridEX

    Public Class GridEXTable

        Private m_Grid As GridEX
        Private m_FilterCondition As GridEXFilterCondition

        Public Sub New()
            Me.Columns = New GridEXColumnCollection(Me)
            Me.SortKeys = New GridEXSortKeyCollection(Me)
            Me.Groups = New GridEXGroupCollection(Me)
            Me.CustomGroups = New GridEXCustomGroupCollection()
            Me.FormatConditions = New GridEXFormatConditionCollection(Me)
            Me.GroupHeaderTotals = New GridEXGroupHeaderTotalCollection()
        End Sub

        Friend Sub AttachTo(grid As GridEX)
            m_Grid = grid
        End Sub

        Public ReadOnly Property GridEX As GridEX
            Get
                Return m_Grid
            End Get
        End Property

        Public Property Key As String = ""
        Public Property Caption As String = ""
        Public Property DataMember As String = ""
        Public ReadOnly Property Columns As GridEXColumnCollection
        Public ReadOnly Property SortKeys As GridEXSortKeyCollection
        Public ReadOnly Property Groups As GridEXGroupCollection
        Public ReadOnly Property CustomGroups As GridEXCustomGroupCollection
        Public ReadOnly Property FormatConditions As GridEXFormatConditionCollection
        Public ReadOnly Property GroupHeaderTotals As GridEXGroupHeaderTotalCollection

        ''' <summary>The filter the grid applies to its rows; setting it refilters at once.</summary>
        Public Property FilterCondition As GridEXFilterCondition
            Get
                Return m_FilterCondition
            End Get
            Set(value As GridEXFilterCondition)
                m_FilterCondition = value
                Me.Changed()
            End Set
        End Property

        Public Sub ApplyFilter(condition As GridEXFilterCondition)
            Me.FilterCondition = condition
        End Sub

        Public Sub RemoveFilter()
            Me.FilterCondition = Nothing
        End Sub

        Public Property AllowEdit As InheritableBoolean
            Get
                Return If(m_Grid Is Nothing, InheritableBoolean.Default, m_Grid.AllowEdit)
            End Get
            Set(value As InheritableBoolean)
                If m_Grid IsNot Nothing AndAlso value <> InheritableBoolean.Default Then m_Grid.AllowEdit = value
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return If(m_Grid Is Nothing, InheritableBoolean.Default, m_Grid.ColumnHeaders)
            End Get
            Set(value As InheritableBoolean)
                If m_Grid IsNot Nothing Then m_Grid.ColumnHeaders = value
            End Set
        End Property

        Public Property RowHeaders As InheritableBoolean
            Get
                Return If(m_Grid Is Nothing, InheritableBoolean.Default, m_Grid.RowHeaders)
            End Get
            Set(value As InheritableBoolean)
                If m_Grid IsNot Nothing Then m_Grid.RowHeaders = value
            End Set
        End Property

        Public Property RowHeight As Integer
            Get
                Return If(m_Grid Is Nothing, 0, m_Grid.RowTemplate.Height)
            End Get
            Set(value As Integer)
                If m_Grid IsNot Nothing AndAlso value > 0 Then m_Grid.RowTemplate.Height = value
            End Set
        End Property

        Public Property AllowGroup As InheritableBoolean
        Public Property AllowAddNew As InheritableBoolean
        Public Property AllowDelete As InheritableBoolean
        Public Property HideColumnsWhenGrouped As InheritableBoolean
        Public Property HeaderLines As Integer = 1
        Public Property HeaderFormatStyle As New GridEXFormatStyle()
        Public Property PreviewRow As Boolean
        Public Property PreviewRowMember As String
        Public Property PreviewRowLines As Integer
        Public Property PreviewRowFormatStyle As New GridEXFormatStyle()
        Public Property HierarchicalMode As HierarchicalMode
            Get
                Return m_HierarchicalMode
            End Get
            Set(value As HierarchicalMode)
                m_HierarchicalMode = value
                If m_Grid IsNot Nothing Then m_Grid.HierarchyChanged()
            End Set
        End Property
        Private m_HierarchicalMode As HierarchicalMode
        Public Property CellLayoutMode As CellLayoutMode
        Public Property SelfReferencingSettings As New SelfReferencingSettings()
        Public Property CellToolTip As CellToolTip
        Public Property ColumnSetRowCount As Integer
        Public Property RowHeaderWidth As Integer
        Public ReadOnly Property ColumnSets As New GridEXColumnSetCollection()

        Friend Sub Changed()
            If m_Grid IsNot Nothing Then m_Grid.ApplyViewSettings()
        End Sub

        Friend Sub ColumnsChanged()
            If m_Grid IsNot Nothing Then m_Grid.BuildColumns()
        End Sub

    End Class

    ''' <summary>A collection that tells its table when it changes.</summary>
    Public MustInherit Class GridEXTableItemCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Private m_Silent As Boolean
        Protected ReadOnly Table As GridEXTable

        Protected Sub New(table As GridEXTable)
            Me.Table = table
        End Sub

        Protected MustOverride Sub Notify()

        Friend Sub AddSilently(item As T)
            m_Silent = True
            Try
                Me.Add(item)
            Finally
                m_Silent = False
            End Try
        End Sub

        Friend Sub ClearSilently()
            m_Silent = True
            Try
                Me.Clear()
            Finally
                m_Silent = False
            End Try
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Not m_Silent Then Me.Notify()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Not m_Silent Then Me.Notify()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Not m_Silent Then Me.Notify()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            If Not m_Silent Then Me.Notify()
        End Sub

    End Class

    Public Class GridEXColumnCollection
        Inherits GridEXTableItemCollection(Of GridEXColumn)

        Friend Sub New(table As GridEXTable)
            MyBase.New(table)
        End Sub

        Protected Overrides Sub Notify()
            If Me.Table IsNot Nothing Then Me.Table.ColumnsChanged()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridEXColumn)
            item.Table = Me.Table
            If item.Position < 0 Then item.SetPositionSilently(Me.Count)
            MyBase.InsertItem(index, item)
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As GridEXColumn
            Get
                For Each c In Me
                    If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Overloads Function Add() As GridEXColumn
            Return Me.Add("")
        End Function

        Public Overloads Function Add(key As String) As GridEXColumn
            Dim c As New GridEXColumn(key)
            Me.Add(c)
            Return c
        End Function

        Public Overloads Function Add(key As String, columnType As ColumnType) As GridEXColumn
            Dim c As New GridEXColumn(key, columnType)
            Me.Add(c)
            Return c
        End Function

        Public Overloads Function Add(key As String, columnType As ColumnType, editType As EditType) As GridEXColumn
            Dim c As New GridEXColumn(key, columnType, editType)
            Me.Add(c)
            Return c
        End Function

        Public Overloads Function Contains(key As String) As Boolean
            Return Me.Item(key) IsNot Nothing
        End Function

        Public Overloads Sub Remove(key As String)
            Dim c = Me.Item(key)
            If c IsNot Nothing Then Me.Remove(c)
        End Sub

        Public Property AllowAutoUpdateColumns As Boolean
    End Class

    Public Class GridEXSortKeyCollection
        Inherits GridEXTableItemCollection(Of GridEXSortKey)

        Friend Sub New(table As GridEXTable)
            MyBase.New(table)
        End Sub

        ''' <summary>The grid sorts by the keys the program sets; SortKeysChanged is for the user's own sort (a header click).</summary>
        Protected Overrides Sub Notify()
            If Me.Table IsNot Nothing Then Me.Table.Changed()
        End Sub

        Public Overloads Function Add(column As GridEXColumn) As GridEXSortKey
            Return Me.Add(column, SortOrder.Ascending)
        End Function

        Public Overloads Function Add(column As GridEXColumn, sortOrder As SortOrder) As GridEXSortKey
            Dim k As New GridEXSortKey(column, sortOrder)
            Me.Add(k)
            Return k
        End Function
    End Class

    Public Class GridEXGroupCollection
        Inherits GridEXTableItemCollection(Of GridEXGroup)

        Friend Sub New(table As GridEXTable)
            MyBase.New(table)
        End Sub

        Protected Overrides Sub Notify()
            If Me.Table IsNot Nothing Then Me.Table.Changed()
        End Sub

        Public Overloads Function Add(column As GridEXColumn) As GridEXGroup
            Dim g As New GridEXGroup(column)
            Me.Add(g)
            Return g
        End Function

        Public Overloads Function Add(column As GridEXColumn, sortOrder As SortOrder) As GridEXGroup
            Dim g As New GridEXGroup(column, sortOrder)
            Me.Add(g)
            Return g
        End Function

        ''' <summary>Groups by the table's column of that key.</summary>
        Public Overloads Function Add(columnKey As String, sortOrder As SortOrder) As GridEXGroup
            Return Me.Add(Me.Table.Columns(columnKey), sortOrder)
        End Function
    End Class

    Public Class GridEXFormatConditionCollection
        Inherits GridEXTableItemCollection(Of GridEXFormatCondition)

        Friend Sub New(table As GridEXTable)
            MyBase.New(table)
        End Sub

        Protected Overrides Sub Notify()
            If Me.Table IsNot Nothing AndAlso Me.Table.GridEX IsNot Nothing Then
                Me.Table.GridEX.ForgetRows()
                Me.Table.GridEX.Invalidate()
            End If
        End Sub
    End Class

    ''' <summary>Parent/child link of a self-referencing table, which the grid shows as a tree (GridEXTree.vb).</summary>
    Public Class SelfReferencingSettings
        Public Property ChildDataMember As String = ""
        Public Property ParentDataMember As String = ""
        Public Property AggregationMode As SelfReferencingAggregationMode
        Public Property TreatOrphanRowsAsRoot As Boolean
        Public Property HierarchicalGroupMode As HierarchicalGroupMode
        Public Property ParentRootMode As ParentRootMode
        Public Property ExpandColumn As GridEXColumn
    End Class

    Public Class GridEXColumnSet
        Public Property Key As String
        Public Property Caption As String
        Public Property ColumnCount As Integer
        Public Property Width As Integer
        Public Property Position As Integer
        Public ReadOnly Property ColumnWidths As New Dictionary(Of Integer, Integer)

        Public Sub SetColumnWidth(index As Integer, width As Integer)
            Me.ColumnWidths(index) = width
        End Sub
        Public ReadOnly Property Columns As New List(Of GridEXColumn)

        Public Sub Add(column As GridEXColumn, row As Integer, col As Integer)
            Me.Columns.Add(column)
        End Sub
    End Class

    Public Class GridEXColumnSetCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridEXColumnSet)
    End Class

    Public Class GridEXCustomGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridEXCustomGroup)
    End Class

    Public Class GridEXGroupHeaderTotalCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridEXGroupHeaderTotal)
    End Class

End Namespace
