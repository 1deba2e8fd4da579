''' <summary>
''' Data table of the columns a data view selects, in their order, with caption, width and totals.
''' The columns are picked from the view's available column list (its data source or report).
''' </summary>
Public Class CCC_DataView_ColumnDataTable
    Inherits baseCCC_DataView_ColumnDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#Region " View and available columns "

    Public Shadows ReadOnly Property DataSet() As FENSALIXDataViewDataSet
        Get
            Return TryCast(MyBase.DataSet, FENSALIXDataViewDataSet)
        End Get
    End Property

    ''' <summary>
    ''' Set by callers that want no name index; FindByDataViewColumnName scans the rows either way.
    ''' </summary>
    Public Property UseDataViewColumnNameIndex As Boolean = True

    ''' <summary>
    ''' The columns the view can select, or Nothing when the table belongs to no view.
    ''' </summary>
    Public Function GetAvailableColumnList() As ICCCAvailableColumnList
        If Me.DataSet Is Nothing Then Return Nothing
        Return Me.DataSet.GetAvailableColumnList()
    End Function

    Public Function FindAvailableColumn(ByVal ColumnName As String) As ICCCAvailableColumn
        Dim List As ICCCAvailableColumnList = GetAvailableColumnList()
        If List Is Nothing OrElse FENSALIXBlankLibrary.IsBlank(ColumnName) Then Return Nothing
        Return List.FindByColumnName(ColumnName)
    End Function

    Private Function GetAvailableColumns() As IEnumerable(Of ICCCAvailableColumn)
        Dim List As ICCCAvailableColumnList = GetAvailableColumnList()
        If List Is Nothing Then Return New ICCCAvailableColumn() {}
        Return List.GetAllColumns()
    End Function

#End Region

#Region " Finding and selecting rows "

    Private Function CurrentRows() As IEnumerable(Of CCC_DataView_ColumnRow)
        Return Me.Rows.Cast(Of CCC_DataView_ColumnRow)().Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached)
    End Function

    Public Function FindByDataViewColumnName(ByVal DataViewColumnName As String) As CCC_DataView_ColumnRow
        If DataViewColumnName Is Nothing Then Return Nothing
        Return CurrentRows().FirstOrDefault(Function(r) String.Equals(r.DataViewColumnName, DataViewColumnName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindByCaption(ByVal Caption As String) As CCC_DataView_ColumnRow
        If Caption Is Nothing Then Return Nothing
        Return CurrentRows().FirstOrDefault(Function(r) String.Equals(r.Caption, Caption, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function ContainsColumn(ByVal DataViewColumnName As String) As Boolean
        Return FindByDataViewColumnName(DataViewColumnName) IsNot Nothing
    End Function

    ''' <summary>The rows in column order (rows without an order last, in the order added).</summary>
    Public Function SelectOrdered() As IEnumerable(Of CCC_DataView_ColumnRow)
        Return CurrentRows().OrderBy(Function(r) r.DataViewColumnOrder.GetValueOrDefault(Short.MaxValue)).ToList()
    End Function

    Public Function SelectVisibleColumns() As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r) r.IsVisible.GetValueOrDefault()).ToList()
    End Function

    Public Function SelectGroupingColumnsOrdered() As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r) r.IsGroupingColumn.GetValueOrDefault()).ToList()
    End Function

    ''' <summary>The selected description columns of the data source, visible ones only unless asked.</summary>
    Public Function SelectDescriptiveColumns(ByVal IncludeHiddenColumns As Boolean) As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r) r.AvailableColumn IsNot Nothing AndAlso r.AvailableColumn.IsDescriptionColumn.GetValueOrDefault() _
                                         AndAlso (IncludeHiddenColumns OrElse r.IsVisible.GetValueOrDefault())).ToList()
    End Function

    Private Shared Function ColumnTypeOf(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal Row As CCC_DataView_ColumnRow) As ColumnType?
        Dim Col As ICCCAvailableColumn = Nothing
        If DataSourceDefinition IsNot Nothing Then Col = DataSourceDefinition.FindByColumnName(Row.DataViewColumnName)
        If Col Is Nothing Then Col = Row.AvailableColumn
        If Col Is Nothing Then Return Nothing
        ' The columns the metadata adds on loading (notes, attachments, record count...) hold SQL, which the database works out.
        If Col.ColumnType = ColumnType.ExpressionColumn AndAlso TryCast(Col, FENSALIX_DataSource_ColumnRow)?.GenerateCode = GenerateCode.DynamicallyAddedColumn Then Return ColumnType.SQLOnlyExpressionColumn
        Return Col.ColumnType
    End Function

    ''' <summary>The selected columns that are not expressions (worked out by neither ADO.NET nor SQL).</summary>
    Public Function SelectNonExpressionColumns(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r)
                                         Dim t As ColumnType? = ColumnTypeOf(DataSourceDefinition, r)
                                         Return If(t <> ColumnType.ExpressionColumn AndAlso t <> ColumnType.SQLOnlyExpressionColumn, True)
                                     End Function).ToList()
    End Function

    ''' <summary>The selected columns whose expression is worked out by the SQL.</summary>
    Public Function SelectSQLExpressionColumns(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r) If(ColumnTypeOf(DataSourceDefinition, r) = ColumnType.SQLOnlyExpressionColumn, False)).ToList()
    End Function

    ''' <summary>
    ''' The selected columns the SQL reads: all but those ADO.NET works out after loading, and
    ''' the SQL expression columns only when IncludeSQLExpressionColumns is set.
    ''' </summary>
    Public Function SelectNonADONETExpressionColumns(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal IncludeSQLExpressionColumns As Boolean) As IEnumerable(Of CCC_DataView_ColumnRow)
        Return SelectOrdered().Where(Function(r)
                                         Dim t As ColumnType? = ColumnTypeOf(DataSourceDefinition, r)
                                         If t = ColumnType.ExpressionColumn Then Return False
                                         Return IncludeSQLExpressionColumns OrElse t <> ColumnType.SQLOnlyExpressionColumn
                                     End Function).ToList()
    End Function

    ''' <summary>
    ''' The available columns to be read by the SQL by default that the view does not select yet:
    ''' the visible ones and the hidden ones included in the SQL (as a report's hidden columns).
    ''' </summary>
    Public Function GetColumnsThatShouldBeAutoAdded(ByVal View As FENSALIXDataViewDataSet) As IEnumerable(Of ICCCAvailableColumn)
        Dim List As ICCCAvailableColumnList = If(View IsNot Nothing, View.GetAvailableColumnList(), GetAvailableColumnList())
        If List Is Nothing Then Return New ICCCAvailableColumn() {}
        Dim Target As CCC_DataView_ColumnDataTable = If(View IsNot Nothing, View.Columns, Me)
        Return List.GetAllColumns().Where(Function(c) (c.IsVisible OrElse c.ShouldIncludeInSQLByDefault) AndAlso Not Target.ContainsColumn(c.ColumnName)).ToList()
    End Function

#End Region

#Region " Adding and removing columns "

    Private Function NextColumnOrder() As Short
        Dim Rows As List(Of CCC_DataView_ColumnRow) = CurrentRows().ToList()
        If Rows.Count = 0 Then Return 1
        Return CShort(Rows.Max(Function(r) r.DataViewColumnOrder.GetValueOrDefault()) + 1)
    End Function

    ''' <summary>
    ''' The row of the column, added (after the others, with the caption, width and settings of
    ''' the available column) when the view does not select it yet: shown when Visible, else
    ''' hidden but still read by the SQL. A hidden row asked for visible is shown.
    ''' </summary>
    Public Function EnsureColumnIsSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal ColumnName As String) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotBlank(ColumnName, "ColumnName")
        Dim Row As CCC_DataView_ColumnRow = FindByDataViewColumnName(ColumnName)
        If Row Is Nothing Then
            Dim Col As ICCCAvailableColumn = FindAvailableColumn(ColumnName)
            Row = NewRow(Col, ColumnName)
            If Not Visible Then Row.SetColumnAsHiddenButIncludeInSQLByDefault(False)
            Me.AddRow(Row)
            ' A lookup column also brings the columns that describe the looked-up row.
            If includeLookupDescriptions AndAlso Col IsNot Nothing AndAlso Len(Col.LookupDataSourceName) > 0 Then
                For Each Linked As ICCCAvailableColumn In GetAvailableColumns().Where(Function(c) c.ColumnType = ColumnType.LinkedColumn AndAlso c.ColumnName.StartsWith(Col.ColumnName, StringComparison.OrdinalIgnoreCase) AndAlso c.IsDescriptionColumn.GetValueOrDefault())
                    If Not ContainsColumn(Linked.ColumnName) Then EnsureColumnIsSelected(Visible, False, Linked.ColumnName)
                Next
            End If
        ElseIf Visible AndAlso Not Row.IsVisible.GetValueOrDefault() Then
            ' A column first selected hidden is shown once a caller asks for it visible.
            Row.IsVisible = True
            If Row.AvailableColumn IsNot Nothing Then Row.ColumnWidth = Row.AvailableColumn.ColumnWidth
        End If
        Return Row
    End Function

    Public Function EnsureColumnIsSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal Column As DataColumn) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotNothing(Column, "Column")
        Return EnsureColumnIsSelected(Visible, includeLookupDescriptions, Column.ColumnName)
    End Function

    Public Function EnsureColumnIsSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal Column As ICCCAvailableColumn) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotNothing(Column, "Column")
        Return EnsureColumnIsSelected(Visible, includeLookupDescriptions, Column.ColumnName)
    End Function

    ''' <summary>
    ''' As EnsureColumnIsSelected, and the column totals (or groups) by the given aggregate.
    ''' </summary>
    Public Function EnsureColumnIsSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal ColumnName As String, ByVal Aggregate As AggregateFunction) As CCC_DataView_ColumnRow
        Dim Row As CCC_DataView_ColumnRow = EnsureColumnIsSelected(Visible, includeLookupDescriptions, ColumnName)
        Row.ColumnTotalAggregationTypeID = Aggregate
        Return Row
    End Function

    Public Function EnsureColumnIsSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal Column As DataColumn, ByVal Aggregate As AggregateFunction) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotNothing(Column, "Column")
        Return EnsureColumnIsSelected(Visible, includeLookupDescriptions, Column.ColumnName, Aggregate)
    End Function

    ''' <summary>
    ''' A new row (not yet added) for the available column: visible, after the others, with the
    ''' caption, width and settings of the column.
    ''' </summary>
    Public Overloads Function NewRow(ByVal Col As ICCCAvailableColumn) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        Return NewRow(Col, Col.ColumnName)
    End Function

    Private Overloads Function NewRow(ByVal Col As ICCCAvailableColumn, ByVal ColumnName As String) As CCC_DataView_ColumnRow
        Dim Row As CCC_DataView_ColumnRow = Me.NewRow()
        Row.DataViewColumnID = Guid.NewGuid()
        If Me.DataSet IsNot Nothing AndAlso Me.DataSet.GetMainDataViewRow() IsNot Nothing Then Row.DataViewID = Me.DataSet.GetMainDataViewRow().DataViewID
        Row.DataViewColumnName = ColumnName
        Row.Caption = ColumnName
        Row.DataViewColumnOrder = NextColumnOrder()
        Row.IsVisible = True
        Row.IsFixed = False
        Row.IsEditable = False
        Row.IsMultiLine = False
        If Col IsNot Nothing Then UpdateRowFromAvailableColumn(Row, Col)
        Return Row
    End Function

    ''' <summary>
    ''' Points the row at another available column: its name, caption, width and settings.
    ''' </summary>
    Public Shared Sub UpdateRowFromAvailableColumn(ByVal Row As CCC_DataView_ColumnRow, ByVal Col As ICCCAvailableColumn)
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        Row.DataViewColumnName = Col.ColumnName
        Row.Caption = If(Len(Col.Caption) > 0, Col.Caption, Col.ColumnName)
        Row.IsEditable = Col.IsEditable
        Row.ColumnWidth = Col.ColumnWidth
        Row.ChartColumnType = Col.ChartColumnType
        Row.UseIndicatorIcon = Col.UseIndicatorIcon
        Row.IncludeInChart = Col.IncludeInChartByDefault
        Row.ColumnTotalAggregationTypeID = Col.ColumnTotalAggregationTypeID
        Row.AvailableColumn = Col
    End Sub

    Public Sub EnsureColumnsAreSelected(ByVal Visible As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal ParamArray Columns() As Object)
        For Each Column As Object In Columns
            If TypeOf Column Is DataColumn Then
                EnsureColumnIsSelected(Visible, includeLookupDescriptions, DirectCast(Column, DataColumn))
            ElseIf TypeOf Column Is ICCCAvailableColumn Then
                EnsureColumnIsSelected(Visible, includeLookupDescriptions, DirectCast(Column, ICCCAvailableColumn))
            Else
                EnsureColumnIsSelected(Visible, includeLookupDescriptions, CStr(Column))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects a column the view needs for its SQL: a column not yet selected is added (hidden
    ''' where the data source hides it); one already selected keeps its visibility.
    ''' </summary>
    Private Sub EnsureColumnIsIncluded(ByVal Col As ICCCAvailableColumn)
        If ContainsColumn(Col.ColumnName) Then Exit Sub
        Dim Row As CCC_DataView_ColumnRow = EnsureColumnIsSelected(True, False, Col.ColumnName)
        If Not Col.IsVisible Then Row.SetColumnAsHiddenButIncludeInSQLByDefault(False)
    End Sub

    ''' <summary>
    ''' Selects every available column; hidden ones (kept for ordering and SQL) only when
    ''' includeOrderingColumns, and the descriptions of looked-up rows only when
    ''' includeLookupDescriptions.
    ''' </summary>
    Public Sub AddAllColumns(Optional ByVal includeOrderingColumns As Boolean = False, Optional ByVal includeLookupDescriptions As Boolean = False)
        For Each Col As ICCCAvailableColumn In GetAvailableColumns().ToList()
            If Col.ColumnType = ColumnType.LinkedColumn AndAlso Col.IsDescriptionColumn.GetValueOrDefault() AndAlso Not includeLookupDescriptions Then Continue For
            If Not Col.IsVisible AndAlso Not includeOrderingColumns AndAlso Not Col.IsPrimaryKey.GetValueOrDefault() Then Continue For
            EnsureColumnIsIncluded(Col)
        Next
    End Sub

    ''' <summary>Selects the primary key columns (hidden where the data source hides them).</summary>
    Public Sub AddPKColumns()
        For Each Col As ICCCAvailableColumn In GetAvailableColumns().Where(Function(c) c.IsPrimaryKey.GetValueOrDefault()).ToList()
            EnsureColumnIsIncluded(Col)
        Next
    End Sub

    ''' <summary>Selects the columns stored in the database table itself.</summary>
    Public Sub AddDBColumns(Optional ByVal includeOrderingColumns As Boolean = False, Optional ByVal includeLookupDescriptions As Boolean = False)
        For Each Col As ICCCAvailableColumn In GetAvailableColumns().Where(Function(c) c.ColumnType = ColumnType.DBColumn).ToList()
            Dim Existed As Boolean = ContainsColumn(Col.ColumnName)
            Dim Row As CCC_DataView_ColumnRow = EnsureColumnIsSelected(True, includeLookupDescriptions, Col.ColumnName)
            If Not Existed AndAlso Not Col.IsVisible Then Row.SetColumnAsHiddenButIncludeInSQLByDefault(False)
        Next
    End Sub

    ''' <summary>
    ''' Selects the columns that describe a row (with its primary key, unless IncludePKColumns is
    ''' False); where the data source marks none, its first visible column.
    ''' </summary>
    Public Sub AddDescriptionColumns(Optional ByVal IncludePKColumns As Boolean = True)
        If IncludePKColumns Then AddPKColumns()
        Dim Described As List(Of ICCCAvailableColumn) = GetAvailableColumns().Where(Function(c) c.IsDescriptionColumn.GetValueOrDefault()).ToList()
        If Described.Count = 0 Then
            Dim First As ICCCAvailableColumn = GetAvailableColumns().FirstOrDefault(Function(c) c.IsVisible AndAlso Not c.IsPrimaryKey.GetValueOrDefault())
            If First IsNot Nothing Then Described.Add(First)
        End If
        For Each Col As ICCCAvailableColumn In Described
            EnsureColumnIsSelected(True, False, Col.ColumnName)
        Next
    End Sub

    ''' <summary>
    ''' Selects the columns the data source shows by default with the primary key; the
    ''' description columns where it names none, or where LookupDescriptionColumnsOnly asks for
    ''' the columns a lookup shows.
    ''' </summary>
    Public Sub AddDefaultColumns(Optional ByVal LookupDescriptionColumnsOnly As Boolean = False)
        Dim Defaults As List(Of ICCCAvailableColumn) = GetAvailableColumns().Where(Function(c) c.ShouldShowByDefault.GetValueOrDefault()).ToList()
        If Defaults.Count = 0 OrElse LookupDescriptionColumnsOnly Then
            AddDescriptionColumns(True)
        Else
            AddPKColumns()
            For Each Col As ICCCAvailableColumn In Defaults
                EnsureColumnIsSelected(True, False, Col.ColumnName)
            Next
        End If
        For Each Col As ICCCAvailableColumn In GetColumnsThatShouldBeAutoAdded(Me.DataSet)
            EnsureColumnIsIncluded(Col)
        Next
    End Sub

    ''' <summary>
    ''' The columns a row needs when it is loaded to be edited: every column of the table, and the
    ''' linked columns too when AddLinkedColumns is set.
    ''' </summary>
    Public Sub AddViewColumnsForLoadingRowToEdit(ByVal AddLinkedColumns As Boolean)
        AddPKColumns()
        AddDBColumns(False, False)
        If AddLinkedColumns Then
            For Each Col As ICCCAvailableColumn In GetAvailableColumns().Where(Function(c) c.ColumnType = ColumnType.LinkedColumn).ToList()
                EnsureColumnIsIncluded(Col)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the rows (in the given order) after the columns already selected; a column the
    ''' view selects already is left as it is.
    ''' </summary>
    Public Sub ImportColumnRows(ByVal Rows As IEnumerable(Of CCC_DataView_ColumnRow), ByVal GenerateNewPKValues As Boolean)
        If Rows Is Nothing Then Return
        For Each Source As CCC_DataView_ColumnRow In Rows.ToList()
            If ContainsColumn(Source.DataViewColumnName) Then Continue For
            Dim Row As CCC_DataView_ColumnRow = Me.NewRow()
            For Each Col As DataColumn In Me.Columns
                If Source.Table.Columns.Contains(Col.ColumnName) AndAlso Not Col.ReadOnly Then Row(Col) = Source(Col.ColumnName)
            Next
            If GenerateNewPKValues OrElse Not Row.DataViewColumnID.HasValue Then Row.DataViewColumnID = Guid.NewGuid()
            If Me.DataSet IsNot Nothing AndAlso Me.DataSet.GetMainDataViewRow() IsNot Nothing Then Row.DataViewID = Me.DataSet.GetMainDataViewRow().DataViewID
            Row.DataViewColumnOrder = NextColumnOrder()
            Me.AddRow(Row)
        Next
    End Sub

    ''' <summary>
    ''' Adds a copy of a column row of another column list after the columns already selected,
    ''' with the same available column; a column the view selects already is returned as it is.
    ''' </summary>
    Public Function AddColumn(ByVal includeOrderingColumns As Boolean, ByVal includeLookupDescriptions As Boolean, ByVal Source As CCC_DataView_ColumnRow) As CCC_DataView_ColumnRow
        FENSALIXCheck.CheckNotNothing(Source, "Source")
        Dim Existing As CCC_DataView_ColumnRow = FindByDataViewColumnName(Source.DataViewColumnName)
        If Existing IsNot Nothing Then Return Existing
        ImportColumnRows({Source}, True)
        Dim Row As CCC_DataView_ColumnRow = FindByDataViewColumnName(Source.DataViewColumnName)
        Row.AvailableColumn = Source.AvailableColumn
        Return Row
    End Function

    Public Overloads Sub RemoveRow(ByVal DataViewColumnName As String)
        Dim Row As CCC_DataView_ColumnRow = FindByDataViewColumnName(DataViewColumnName)
        If Row IsNot Nothing Then Me.RemoveRow(Row)
    End Sub

    Public Overloads Sub RemoveRow(ByVal Column As DataColumn)
        FENSALIXCheck.CheckNotNothing(Column, "Column")
        RemoveRow(Column.ColumnName)
    End Sub

    Public Sub RemoveVisibleColumns()
        For Each Row As CCC_DataView_ColumnRow In SelectVisibleColumns().ToList()
            Me.RemoveRow(Row)
        Next
    End Sub

    ''' <summary>
    ''' Removes the columns the view reads through a link keyed on the given column of its data
    ''' source (those whose LinkKeyColumnFromThisDataSource names it).
    ''' </summary>
    Public Sub RemoveColumnsLinkedFromThisColumn(ByVal ColumnName As String)
        For Each Row As CCC_DataView_ColumnRow In CurrentRows().ToList()
            Dim Col As CCC_DataSource_ColumnRow = TryCast(Row.AvailableColumn, CCC_DataSource_ColumnRow)
            If Col Is Nothing OrElse Len(Col.LinkKeyColumnFromThisDataSource) = 0 Then Continue For
            If Col.LinkKeyColumnFromThisDataSource.Split(","c).Any(Function(k) String.Equals(k.Trim(), ColumnName, StringComparison.OrdinalIgnoreCase)) Then
                Me.RemoveRow(Row)
            End If
        Next
    End Sub

#End Region

#Region " Order, grouping and widths "

    ''' <summary>The highest column order, or Nothing when no column has one.</summary>
    Public Function FindMaxColumnOrder() As Short?
        Dim Orders As List(Of Short) = CurrentRows().Where(Function(r) r.DataViewColumnOrder.HasValue).Select(Function(r) r.DataViewColumnOrder.Value).ToList()
        If Orders.Count = 0 Then Return Nothing
        Return Orders.Max()
    End Function

    ''' <summary>
    ''' Renumbers the columns 1..n in their current order; with HiddenColumnsLast the visible
    ''' columns take the first numbers and the hidden ones follow.
    ''' </summary>
    Public Sub RecalculateColumnOrder(ByVal HiddenColumnsLast As Boolean)
        Dim Ordered As IEnumerable(Of CCC_DataView_ColumnRow) = SelectOrdered()
        If HiddenColumnsLast Then Ordered = Ordered.OrderBy(Function(r) If(r.IsVisible.GetValueOrDefault(), 0, 1)).ToList()
        Dim Order As Short = 0
        For Each Row As CCC_DataView_ColumnRow In Ordered
            Order += 1S
            Row.SetItemDataIfChanged(DataViewColumnOrderColumn, Order)
        Next
    End Sub

    ''' <summary>
    ''' Puts a column the user has just selected right after the last visible column (it was added
    ''' after all the columns, hidden ones included), moving the columns behind it up one.
    ''' </summary>
    Public Sub AdjustDefaultOrderForManuallyAddedColumn(ByVal Row As CCC_DataView_ColumnRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        Dim Others As List(Of CCC_DataView_ColumnRow) = CurrentRows().Where(Function(r) r IsNot Row).ToList()
        Dim LastVisible As Short = Others.Where(Function(r) r.IsVisible.GetValueOrDefault()).Select(Function(r) r.DataViewColumnOrder.GetValueOrDefault()).DefaultIfEmpty(0S).Max()
        Dim NewOrder As Short = CShort(LastVisible + 1)
        If Row.DataViewColumnOrder.GetValueOrDefault() = NewOrder Then Exit Sub
        For Each Other As CCC_DataView_ColumnRow In Others.Where(Function(r) r.DataViewColumnOrder.GetValueOrDefault() >= NewOrder)
            Other.DataViewColumnOrder = CShort(Other.DataViewColumnOrder.Value + 1)
        Next
        Row.DataViewColumnOrder = NewOrder
    End Sub

    ''' <summary>Whether any column groups the rows (visible columns only, unless IncludeHiddenColumns).</summary>
    Public Function AreThereCurrentGroupingColumns(ByVal IncludeHiddenColumns As Boolean) As Boolean
        Return CurrentRows().Any(Function(r) r.IsGroupingColumn.GetValueOrDefault() AndAlso (IncludeHiddenColumns OrElse r.IsVisible.GetValueOrDefault()))
    End Function

    Public Sub RemoveGroupings()
        For Each Row As CCC_DataView_ColumnRow In CurrentRows().ToList()
            If Row.IsGroupingColumn.GetValueOrDefault() Then Row.IsGroupingColumn = False
        Next
    End Sub

    ''' <summary>
    ''' Fills in, for each column, the settings it leaves unset from the same column of the system
    ''' view (caption, width, totals, formatting and so on).
    ''' </summary>
    Public Sub EnsureColumnAttributesFromSystemViewArePresent(ByVal SystemView As FENSALIXDataViewDataSet)
        If SystemView Is Nothing Then Exit Sub
        Dim KeyColumns As String() = {DataViewColumnIDColumn.ColumnName, DataViewIDColumn.ColumnName, DataViewColumnNameColumn.ColumnName}
        For Each Row As CCC_DataView_ColumnRow In CurrentRows().ToList()
            Dim SystemRow As CCC_DataView_ColumnRow = SystemView.Columns.FindByDataViewColumnName(Row.DataViewColumnName)
            If SystemRow Is Nothing Then Continue For
            For Each Col As DataColumn In Me.Columns
                If Col.ReadOnly OrElse KeyColumns.Contains(Col.ColumnName) Then Continue For
                If Not SystemRow.Table.Columns.Contains(Col.ColumnName) Then Continue For
                If Row.IsNull(Col) AndAlso Not SystemRow.IsNull(Col.ColumnName) Then Row(Col) = SystemRow(Col.ColumnName)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the widths of the visible columns so that together they fill TotalWidth (less the
    ''' horizontal scroll offset). Columns that do not adjust their width, and the column just
    ''' sized by the user (OptionalColumn), keep theirs; the others share the rest in proportion
    ''' to their widths, none narrower than the width its values and caption call for (the grid
    ''' scrolls when they don't fit). A column with no width is given that width.
    ''' </summary>
    Public Sub UpdateColumnWidthsToFit(ByVal TotalWidth As Integer, ByVal HorizScrollOffset As Integer, ByVal OptionalColumn As CCC_DataView_ColumnRow)
        Dim Visible As List(Of CCC_DataView_ColumnRow) = SelectVisibleColumns().ToList()
        If Visible.Count = 0 Then Exit Sub
        Dim MinimumWidth As Func(Of CCC_DataView_ColumnRow, Integer) = Function(r) If(r.AvailableColumn Is Nothing, FENSALIXFieldLibrary.GuessColumnWidthForCaption(r.Caption), FENSALIXFieldLibrary.GuessColumnWidth(r.AvailableColumn, False))
        For Each Row As CCC_DataView_ColumnRow In Visible.Where(Function(r) Not r.ColumnWidth.HasValue)
            Row.ColumnWidth = MinimumWidth(Row)
        Next
        Dim Fixed As List(Of CCC_DataView_ColumnRow) = Visible.Where(Function(r) r Is OptionalColumn OrElse Not r.GetAutoAdjustFieldWidth()).ToList()
        Dim Adjustable As List(Of CCC_DataView_ColumnRow) = Visible.Except(Fixed).ToList()
        If Adjustable.Count = 0 Then Exit Sub

        Dim Available As Integer = TotalWidth - HorizScrollOffset - Fixed.Sum(Function(r) r.GetFullWidthWithPadding())
        Available = Math.Max(Available, Adjustable.Sum(MinimumWidth))
        ' A column's share of the room is worked out as if it were at least this wide.
        Const LeastShareWidth As Integer = 10
        Dim CurrentTotal As Integer = Adjustable.Sum(Function(r) Math.Max(r.ColumnWidth.GetValueOrDefault(), LeastShareWidth))

        Dim Used As Integer = 0
        For i As Integer = 0 To Adjustable.Count - 1
            Dim Width As Integer
            If i = Adjustable.Count - 1 Then
                Width = Available - Used
            Else
                Width = CInt(Math.Floor(CDbl(Available) * Math.Max(Adjustable(i).ColumnWidth.GetValueOrDefault(), LeastShareWidth) / CurrentTotal))
            End If
            Width = Math.Max(Width, MinimumWidth(Adjustable(i)))
            Used += Width
            If Adjustable(i).ColumnWidth.GetValueOrDefault() <> Width Then Adjustable(i).ColumnWidth = Width
        Next
    End Sub

#End Region

End Class
