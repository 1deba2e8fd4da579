Public Class CCCDataSetLibrary
    ''' <summary>
    ''' Only Shared members are used, so no instances are made.
    ''' </summary>
    Private Sub New()

    End Sub

    Public Enum CCCMoveAllocatedRows
        AllocateAllRows
        AllocateSelectedRow
        UnallocateSelectedRow
        UnAllocateAllRows
    End Enum

    ''' <summary>
    ''' Any value other than MoveItemDownList is treated as moving up.
    ''' </summary>
    Public Enum CCCMoveOrderedRows
        MoveItemUpList
        MoveItemDownList
    End Enum

    ''' <summary>
    ''' Select() returns current rows only, so errors on deleted rows are not collected. Every error
    ''' gets the same enforcement level, whatever its text.
    ''' </summary>
    Public Shared Function GetConstraintExceptionProblems(ByVal data As DataTable) As CCCBrokenRulesList
        Dim problems As New CCCBrokenRulesList
        For Each row As DataRow In data.Select
            'Check it has exceptions
            If Len(row.RowError) > 0 Then
                problems.Add(row.RowError, EnforcementLevel.OverridableEnforcement)
            End If
        Next
        Return problems
    End Function

    Public Shared Function GetConstraintExceptionProblems(ByVal data As DataSet) As CCCBrokenRulesList
        Dim problems As New CCCBrokenRulesList
        For Each tbl As DataTable In data.Tables
            problems.AppendRules(GetConstraintExceptionProblems(tbl))
        Next
        Return problems
    End Function

    ''' <summary>
    ''' The child row is linked to the parent for every relation of its table whose parent table
    ''' holds exactly one row. A row without a table or dataset is left unchanged.
    ''' </summary>
    Public Shared Sub DefaultIDValuesFromSingleParentRows(ByVal ChildRow As DataRow, ByVal AllowDefaultFromMultipleColumnRelations As Boolean)
        CCCCheck.CheckNotNothing(ChildRow, "ChildRow")
        If ChildRow.Table IsNot Nothing AndAlso ChildRow.Table.DataSet IsNot Nothing Then
            Dim Table As DataTable = ChildRow.Table
            Dim dst As DataSet = Table.DataSet
            'Loop through the records and set default IDs
            For Each DataRel As DataRelation In dst.Relations
                ' Rows.Count includes rows marked Deleted, so a parent table whose only row is
                ' deleted still counts as one row.
                If DataRel.ChildTable Is Table AndAlso DataRel.ParentTable.Rows.Count = 1 Then
                    ' Without the flag, only single-column relations whose child and parent column
                    ' names are equal qualify.
                    If AllowDefaultFromMultipleColumnRelations OrElse (DataRel.ChildColumns.Length = 1 AndAlso DataRel.ChildColumns(0).ColumnName = DataRel.ParentColumns(0).ColumnName) Then
                        ' SetParentRow copies the parent's key values into the child's relation
                        ' columns.
                        ChildRow.SetParentRow(DataRel.ParentTable.Rows(0), DataRel)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Results follow the order of ColumnNames. Names that are not found are skipped unless the
    ''' flag asks for an exception.
    ''' </summary>
    Public Shared Function GetColumnsFromColumnNames(ByVal Table As DataTable, ByVal ColumnNames() As String, ByVal ThrowExceptionIfNotAllColumnsFound As Boolean) As DataColumn()
        CCCCheck.CheckNotNothing(Table, "Table")
        Dim lstCols As New List(Of DataColumn)
        For Each colname In ColumnNames
            Dim col As DataColumn = FindColumn(Table, colname, True)
            If col IsNot Nothing Then
                lstCols.Add(col)
            Else
                If ThrowExceptionIfNotAllColumnsFound Then
                    Throw New CCCTechnicalException("Could not find column '" & colname & "' in the Table")
                End If
            End If
        Next
        Return lstCols.ToArray
    End Function

    Public Shared Sub SetBasicAuditFields(ByVal row As DataRow)
        SetBasicAuditFields(New DataRow() {row})
    End Sub

    ''' <summary>
    ''' Audit columns are looked up on the first row's table, so every row must come from that
    ''' table. Added rows get created and modified fields, Modified rows get modified fields only,
    ''' and Unchanged, Deleted and Detached rows are left alone.
    ''' </summary>
    Public Shared Sub SetBasicAuditFields(ByVal rows As DataRow())
        CCCCheck.CheckNotNothing(rows, "rows")
        'If we have some rows, then set the audit fields....
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            'Get the standard audit fields
            Dim tbl As DataTable = rows(0).Table
            Dim Table As CCCDataTable = TryCast(tbl, CCCDataTable)
            ' The Find calls may add audit columns to a CCCDataTable from its definition before
            ' the values are stamped.
            Dim modified_by As DataColumn = FindModifiedByAuditColumn(tbl)
            Dim modified_date As DataColumn = FindModifiedDateAuditColumn(tbl)
            Dim created_by As DataColumn = FindCreatedByAuditColumn(tbl)
            Dim created_date As DataColumn = FindCreatedDateAuditColumn(tbl)
            Dim created_context As DataColumn = FindCreatedContextAuditColumn(tbl)
            Dim created_product_name As DataColumn = FindCreatedProductNameAuditColumn(tbl)
            'Get some basic info for the fields we want to save
            Dim MyCurrentTime As DateTime = CCCDateTimeLibrary.Now
            Dim ContextForAuditTrail As String = CCCEnvironmentLibrary.GetContextForAuditTrail
            If Table IsNot Nothing AndAlso Len(Table.ForSavingDataContext) > 0 Then
                ContextForAuditTrail = Table.ForSavingDataContext
            End If
            Dim CurrentUserName As String
            ' The user name comes from ForSavingDataUserName when it is set, then from the table's
            ' GetCurrentUserName, and only for a plain DataTable from the authentication library.
            If Table IsNot Nothing Then
                CurrentUserName = Table.GetCurrentUserName
            Else
                CurrentUserName = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
            End If
            If Table IsNot Nothing AndAlso Len(Table.ForSavingDataUserName) > 0 Then
                CurrentUserName = Table.ForSavingDataUserName
            End If
            For Each row As DataRow In rows

                Select Case row.RowState
                    Case DataRowState.Added
                        ' CreatedBy is only filled when it is blank, so a creator already in the
                        ' row is kept. The created date, context and product name are always
                        ' overwritten.
                        If created_by IsNot Nothing AndAlso CCCBlankLibrary.IsBlank(row.Item(created_by)) Then
                            row.Item(created_by) = CurrentUserName
                        End If
                        If created_date IsNot Nothing Then
                            row.Item(created_date) = MyCurrentTime
                        End If
                        If created_context IsNot Nothing Then
                            row.Item(created_context) = ContextForAuditTrail
                        End If
                        If created_product_name IsNot Nothing Then
                            Dim ProductName As String = CCCEnvironmentLibrary.GetProductNameForAuditTrail
                            row.Item(created_product_name) = ProductName
                        End If
                        If modified_by IsNot Nothing Then
                            row.Item(modified_by) = CurrentUserName
                        End If
                        If modified_date IsNot Nothing Then
                            row.Item(modified_date) = MyCurrentTime
                        End If
                    Case DataRowState.Modified
                        If modified_by IsNot Nothing Then
                            row.Item(modified_by) = CurrentUserName
                        End If
                        If modified_date IsNot Nothing Then
                            row.Item(modified_date) = MyCurrentTime
                        End If
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Candidate names are tried in order and the first existing column wins, so order the names by
    ''' preference.
    ''' </summary>
    Public Shared Property CreatedByColumnNames As String() = {"CreatedBy"}

    ''' <summary>
    ''' A CCCDataTable does its own lookup. Any other table is searched by the names below.
    ''' </summary>
    Public Shared Function FindCreatedByAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindCreatedByAuditColumn()
        Else
            Return FindColumnFromNames(table, True, CreatedByColumnNames)
        End If
    End Function

    Public Shared Property CreatedDateColumnNames As String() = {"CreatedDate", "CreatedOn"}

    Public Shared Function FindCreatedDateAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindCreatedDateAuditColumn()
        Else
            Return FindColumnFromNames(table, True, CreatedDateColumnNames)
        End If
    End Function

    Public Shared Property CreatedContextColumnNames As String() = {"CreatedContext"}

    Public Shared Function FindCreatedContextAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindCreatedContextAuditColumn()
        Else
            Return FindColumnFromNames(table, True, CreatedContextColumnNames)
        End If
    End Function

    Public Shared Property CreatedProductNameColumnNames As String() = {"CreatedProductName"}

    Public Shared Function FindCreatedProductNameAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindCreatedProductNameAuditColumn()
        Else
            Return FindColumnFromNames(table, True, CreatedProductNameColumnNames)
        End If
    End Function

    Public Shared Property ModifiedByColumnNames As String() = {"LastModifiedBy", "ModifiedBy", "UpdatedBy", "ChangedBy"}

    Public Shared Function FindModifiedByAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindModifiedByAuditColumn()
        Else
            Return FindColumnFromNames(table, True, ModifiedByColumnNames)
        End If
    End Function

    Public Shared Property ModifiedDateColumnNames As String() = {"LastModifiedDate", "ModifiedDate", "UpdatedDate", "ChangedDate", "LastModifiedOn", "ModifiedOn", "UpdatedOn", "ChangedOn"}

    Private Shared m_lstNames As List(Of String)
    ''' <summary>
    ''' The cached list itself is returned, so a caller that changes it changes IsAuditColumn for
    ''' every caller.
    ''' </summary>
    Public Shared ReadOnly Property AuditColumnNames As List(Of String)
        Get
            ' The list is built on first read. Later changes to the ColumnNames properties do not
            ' reach it.
            If m_lstNames Is Nothing Then
                Dim lstNames As New List(Of String)
                lstNames.AddRange(CreatedByColumnNames)
                lstNames.AddRange(CreatedDateColumnNames)
                lstNames.AddRange(CreatedContextColumnNames)
                lstNames.AddRange(CreatedProductNameColumnNames)
                lstNames.AddRange(ModifiedByColumnNames)
                lstNames.AddRange(ModifiedDateColumnNames)
                m_lstNames = lstNames
            End If
            Return m_lstNames
        End Get
    End Property

    ''' <summary>
    ''' The match is exact, whole-name and case-insensitive. A Nothing name never matches.
    ''' </summary>
    Public Shared Function IsAuditColumn(ByVal ColumnName As String) As Boolean
        For Each nm In AuditColumnNames
            If String.Equals(ColumnName, nm, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function IsAuditColumn(ByVal Column As DataColumn) As Boolean
        Return IsAuditColumn(Column.ColumnName)
    End Function

    Public Shared Function FindModifiedDateAuditColumn(ByVal table As DataTable) As DataColumn
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing Then
            Return tbl.FindModifiedDateAuditColumn()
        Else
            Return FindColumnFromNames(table, True, ModifiedDateColumnNames)
        End If
    End Function

    Public Shared Function FindColumn(ByVal table As DataTable, ByVal ColumnName As String, Optional ByVal AddColumnIfNeeded As Boolean = True) As DataColumn
        Return FindColumnFromNames(table, AddColumnIfNeeded, ColumnName)
    End Function

    ''' <summary>
    ''' All names are first checked against existing columns before anything is added. With
    ''' ModifiedBy present and LastModifiedBy absent, ModifiedBy is returned and nothing is added.
    ''' Columns.Contains ignores case.
    ''' </summary>
    Public Shared Function FindColumnFromNames(ByVal table As DataTable, ByVal AddColumnIfNeeded As Boolean, ByVal ParamArray ColumnNames() As String) As DataColumn
        Dim col As DataColumn = Nothing
        For Each ColumnName In ColumnNames
            If table.Columns.Contains(ColumnName) Then
                col = table.Columns(ColumnName)
                Exit For
            End If
        Next
        If col Is Nothing Then
            If AddColumnIfNeeded Then
                'Try to add the column for the first name in the list
                Dim Tbl As CCCDataTable = TryCast(table, CCCDataTable)
                ' Adding only happens for a CCCDataTable that has a data source definition with
                ' columns. A plain DataTable gets Nothing back when no name matches.
                If Tbl IsNot Nothing AndAlso Tbl.DataSourceDefinition IsNot Nothing AndAlso Tbl.DataSourceDefinition.Columns IsNot Nothing Then
                    For Each ColumnName In ColumnNames
                        Dim ColInfo As CCC_DataSource_ColumnRow = Tbl.DataSourceDefinition.Columns.FindByDataSourceColumnName(ColumnName)
                        If ColInfo IsNot Nothing Then
                            ' The column added is the first name, in list order, that the data
                            ' source definition knows. Later names are not added.
                            Dim col2 As CCCDataColumn = CCCDataTableFactory.CreateDataColumn(ColInfo, False)
                            Tbl.Columns.Add(col2)
                            col = col2
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
        Return col
    End Function

    ''' <summary>
    ''' FindColumn runs first so the exact-name column may be added. The result is then the first
    ''' CCCDataColumn whose name contains the text, ignoring case, which can be a different column
    ''' that comes earlier.
    ''' </summary>
    Public Shared Function FindColumnMatchingTextInName(ByVal table As CCCDataTable, ByVal TextToLookFor As String, ByVal OptionalRequiredDataType As Type) As CCCDataColumn
        'First add the column if it does not exist and then
        'then look for search text and validate optional object type if passed as a parameter
        table.FindColumn(TextToLookFor, True)
        For Each col In table.GetCCCColumns(False)
            If TypeOf (col) Is CCCDataColumn Then
                Dim mycol As CCCDataColumn = col
                If mycol.ColumnName.IndexOf(TextToLookFor, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    ' The type must be identical. A derived type or a nullable variant does not
                    ' match.
                    If OptionalRequiredDataType Is Nothing OrElse OptionalRequiredDataType Is mycol.DataType Then
                        'matching data types so ok 
                        Return mycol
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    Public Shared Sub MoveOrderedRows(ByVal SelectedRows() As DataRow, ByVal OrderColumnName As String, ByVal Direction As CCCMoveOrderedRows)
        MoveOrderedRows(SelectedRows, OrderColumnName, Direction, Nothing)
    End Sub

    Public Shared Sub MoveOrderedRows(ByVal SelectedRows() As DataRow, ByVal OrderColumnName As String, ByVal Direction As CCCMoveOrderedRows, ByVal AdditionalRowFilter As String)
        CCCCheck.CheckNotNothing(SelectedRows, "SelectedRows")
        'Get a list of the existing orders and sort the list
        Dim LinkList As New SortedList
        ' Nothing entries are skipped. A null or non-numeric order counts as 1 when the rows are
        ' sorted.
        For Each selected_row As DataRow In SelectedRows
            If selected_row IsNot Nothing Then
                Dim order As Integer? = CCCDataTypeConverter.TryConvert(Of Integer?)(selected_row.Item(OrderColumnName))
                If Not order.HasValue Then
                    order = 1
                End If
                Try
                    ' The SortedList is keyed on the order value, so a second selected row with
                    ' the same order throws here. The exception is swallowed, and only the first
                    ' row with that order is moved.
                    LinkList.Add(order, selected_row)
                Catch ex As Exception
                    'Add to list failed, probably a duplicate key so quitely ignore error
                End Try
            End If
        Next
        ' Moving down works from the highest selected order first so that a block of selected rows
        ' moves as a unit. With selected rows at 2 and 3, the row at 3 swaps with 4 first, then
        ' the row at 2 swaps with the unselected row that is now at 3, leaving the selection at 3
        ' and 4.
        If Direction = CCCMoveOrderedRows.MoveItemDownList Then
            'Now process each record
            For I = LinkList.Count - 1 To 0 Step -1
                Dim CurrentRowSortKvp As DataRow = CType(LinkList.GetByIndex(I), DataRow)
                Dim CurrentRowOrder As Integer? = CCCDataTypeConverter.TryConvert(Of Integer?)(CurrentRowSortKvp.Item(OrderColumnName))
                If Not CurrentRowOrder.HasValue Then
                    CurrentRowOrder = 1
                End If
                ' OrderColumnName goes into the expression text as given. AdditionalRowFilter is
                ' bracketed and ANDed on, so only rows in the same group are considered
                ' neighbours.
                Dim RowFilter As String = "(" & OrderColumnName & " > " & CurrentRowOrder & ")"
                If Len(AdditionalRowFilter) > 0 Then
                    RowFilter &= " AND (" & AdditionalRowFilter & ")"
                End If
                ' Select returns current rows only, sorted ascending, so rows(0) is the nearest
                ' higher order within the extra filter.
                Dim rows() As DataRow = CurrentRowSortKvp.Table.Select(RowFilter, OrderColumnName)
                If rows.Length > 0 Then
                    Dim NextRowSortKvp As DataRow = rows(0)
                    ' The new order is the current value plus one, not the neighbour's value, so
                    ' gaps close up. For example, with the current row at 2 and the next higher
                    ' row at 5, the current row becomes 3 and the neighbour becomes 2.
                    Dim NewTopRoworder As Integer = CurrentRowOrder.GetValueOrDefault + 1
                    CurrentRowSortKvp.Item(OrderColumnName) = NewTopRoworder
                    NextRowSortKvp.Item(OrderColumnName) = CurrentRowOrder
                End If
            Next
        Else  'MoveItemUpList
            'Now process each record
            For I = 0 To LinkList.Count - 1
                ' Moving up works from the lowest selected order first, for the same reason as
                ' moving down: each selected row only ever swaps with an unselected neighbour that
                ' has already been pushed past the rows handled before it.
                Dim CurrentRowSortKvp As DataRow = CType(LinkList.GetByIndex(I), DataRow)
                Dim CurrentRowOrder As Integer = If(CCCDataTypeConverter.TryConvert(Of Integer?)(CurrentRowSortKvp.Item(OrderColumnName)), 1)
                Dim RowFilter As String = "(" & OrderColumnName & " < " & CurrentRowOrder & ")"
                If Len(AdditionalRowFilter) > 0 Then
                    RowFilter &= " AND (" & AdditionalRowFilter & ")"
                End If
                ' The descending sort makes rows(0) the nearest lower order.
                Dim rows() As DataRow = CurrentRowSortKvp.Table.Select(RowFilter, OrderColumnName & " DESC")
                If rows.Length > 0 Then
                    Dim NextRowSortKvp As DataRow = rows(0)
                    Dim NextRowOrder As Integer = CType(NextRowSortKvp.Item(OrderColumnName), Integer)
                    CurrentRowSortKvp.Item(OrderColumnName) = NextRowOrder
                    ' The current row takes the neighbour's value and the neighbour goes to one
                    ' above it, so gaps close up. For example, with the current row at 5 and the
                    ' next lower row at 2, the current row becomes 2 and the neighbour becomes 3.
                    NextRowSortKvp.Item(OrderColumnName) = NextRowOrder + 1
                End If
            Next
        End If
        LinkList.Clear()
    End Sub

    Public Shared Function GetListFromColumn(ByVal col As DataColumn, ByVal EncloseValuesInQuotes As Boolean, Optional ByVal ReturnDuplicates As Boolean = False) As String
        Return GetListFromColumnAndRows(col, col.Table.Select(), EncloseValuesInQuotes, Nothing, ReturnDuplicates)
    End Function

    Public Shared Function GetListFromColumn(ByVal col As DataColumn, ByVal EncloseValuesInQuotes As Boolean, ByVal filter As String, Optional ByVal ReturnDuplicates As Boolean = False) As String
        Return GetListFromColumnAndRows(col, col.Table.Select(filter), EncloseValuesInQuotes, Nothing, ReturnDuplicates)
    End Function

    Public Shared Function GetListFromColumnAndRows(ByVal col As DataColumn, ByVal Rows() As DataRow, ByVal EncloseValuesInQuotes As Boolean, Optional ByVal ReturnDuplicates As Boolean = False) As String
        Return GetListFromColumnAndRows(col, Rows, EncloseValuesInQuotes, Nothing, ReturnDuplicates)
    End Function

    ''' <summary>
    ''' Values are formatted first and deduplicated on the formatted text, in first-seen order. For
    ''' values 3, 1, 3 the result is "3,1". No rows gives "".
    ''' </summary>
    Public Shared Function GetListFromColumnAndRows(ByVal col As DataColumn, ByVal Rows() As DataRow, ByVal EncloseValuesInQuotes As Boolean, ByVal SQLFormatter As DataAccess.CCCSQLLanguageFormatter, Optional ByVal ReturnDuplicates As Boolean = False) As String
        'Return a list of values from this column for these rows
        '        item1,item2, item3 etc
        '
        'If EncloseValuesInQuotes is true then strings are enclosed and delimited as follows:
        '
        '       "item1","item2","item3" etc
        CCCCheck.CheckNotNothing(col, "DataColumn")
        CCCCheck.CheckNotNothing(Rows, "Rows")
        If SQLFormatter Is Nothing Then
            SQLFormatter = New DataAccess.CCCSQLLanguageFormatterADONET
        End If
        Dim lst As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        'We must ensure that the column is from the same table as the specific rows here
        If Rows.Length > 0 Then
            ' The column is mapped to the first row's table, so all rows are expected to share
            ' that table.
            col = EnsureColumnIsFromTable(Rows(0).Table, col)
            For Each row As DataRow In Rows
                If row.IsNull(col) = False Then
                    Dim value As String = SQLFormatter.FormatFilterValue(col.DataType, GetRowItemData(row, col), FilterOperator.OperatorEquals, EncloseValuesInQuotes)
                    If Not ReturnDuplicates Then
                        ' Contains is a linear search, so the time for the duplicate check grows
                        ' with the square of the row count.
                        If lst.Contains(value) = False Then
                            lst.Add(value)
                        End If
                    Else
                        lst.Add(value)
                    End If
                End If
            Next
            For Each value As String In lst
                If sb.Length > 0 Then
                    sb.Append(",")
                End If
                sb.Append(value)
            Next
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Values are converted to T and deduplicated with T's equality, in first-seen order. Null
    ''' values are skipped.
    ''' </summary>
    Public Shared Function GetListOfValuesFromColumnAndRows(Of T)(ByVal col As DataColumn, ByVal Rows() As DataRow) As List(Of T)
        'Return a list of values from this column for these rows
        '
        'The list contains unique values without any duplicates
        CCCCheck.CheckNotNothing(col, "DataColumn")
        CCCCheck.CheckNotNothing(Rows, "Rows")
        Dim lst As New List(Of T)(Rows.Length)
        'We must ensure that the column is from the same table as the specific rows here
        If Rows.Length > 0 Then
            col = EnsureColumnIsFromTable(Rows(0).Table, col)
            For Each row As DataRow In Rows
                If row.IsNull(col) = False Then
                    Dim value As T = CCCDataTypeConverter.Convert(Of T)(GetRowItemData(row, col))
                    If lst.Contains(value) = False Then
                        lst.Add(value)
                    End If
                End If
            Next
        End If
        Return lst
    End Function

    ''' <summary>
    ''' AcceptChanges first removes rows marked Deleted and turns Added and Modified rows into
    ''' Unchanged, so that every remaining row can then be switched to Added and saved as an insert.
    ''' </summary>
    Public Shared Sub MarkRowsAsAdded(ByVal Table As DataTable)
        CCCCheck.CheckNotNothing(Table, "Table")
        Table.AcceptChanges()
        MarkRowsAsAdded(Table.Select)
    End Sub

    ''' <summary>
    ''' ADO.NET only allows SetAdded on Unchanged rows. Modified rows are accepted first, which
    ''' makes their current values the original ones. Added, Deleted and Detached rows are left as
    ''' they are.
    ''' </summary>
    Public Shared Sub MarkRowsAsAdded(ByVal Rows() As DataRow)
        'To mark rows as added so they can be saved we must apply a change to them
        'to move the record on so we primarily try changing the record state
        'we want to set it to DataRowState.Added, this bouces through
        'Add, Changed and then Commit (that does not respond to AcceptChanges)
        '
        'However a bug in ADO.NET sometimes refuses to allow us to update the 
        'record state once it is set to DataRowState.Changed
        '
        'This means we must if it has Changed (if never changed has not bug!)
        'accept the changes (to set the state to Commit) or we cannot then change the state to .Added
        'NOT doing this causes a .RowState error with and attempt to set .Added
        'Therefore this function can deal with when change values in this way!
        CCCCheck.CheckNotNothing(Rows, "Rows")
        'Make sure these rows are accepted (ie commited) before we mark then as changed
        'Note that ModifiedRows means accept changes has not been called
        'It does not mean that changes made to the record have been made!
        For Each row As DataRow In Rows
            Select Case row.RowState
                Case DataRowState.Unchanged
                    'Mark as added so it can be saved
                    row.SetAdded()
                Case DataRowState.Modified
                    row.AcceptChanges()
                    row.SetAdded()
            End Select
        Next
    End Sub

    Public Shared Sub ChangeRowsGUIDPrimaryKey(ByVal DataSet As DataSet)
        For Each Table As DataTable In DataSet.Tables
            ChangeRowsGUIDPrimaryKey(Table)
        Next
    End Sub

    Public Shared Sub ChangeRowsGUIDPrimaryKey(ByVal Table As DataTable)
        CCCCheck.CheckNotNothing(Table, "Table")
        ChangeRowsGUIDPrimaryKey(Table.Select)
    End Sub

    ''' <summary>
    ''' Only a single-column Guid key is replaced, with a fresh Guid per row. Composite keys and
    ''' keys of other types are left unchanged.
    ''' </summary>
    Public Shared Sub ChangeRowsGUIDPrimaryKey(ByVal Rows() As DataRow)
        'Will only change a guid key as these are not designed to be updated without updating all related tables
        CCCCheck.CheckNotNothing(Rows, "Rows")
        If Rows.Length > 0 Then
            Dim tbl As DataTable = Rows(0).Table
            Dim CCCTable As CCCDataTable = TryCast(tbl, CCCDataTable)
            Dim PK As DataColumn()
            If CCCTable IsNot Nothing Then
                PK = CCCTable.PrimaryKey
            Else
                PK = tbl.PrimaryKey
            End If
            If PK.Length = 1 Then
                Dim col As DataColumn = PK(0)
                If col.DataType Is GetType(System.Guid) Then
                    For Each row As DataRow In Rows
                        row.Item(col) = Guid.NewGuid
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is a repeated pass. Each pass adds every table that is not the child of a relation
    ''' whose parent has not been placed yet. For Customer, Order and OrderLine, the first pass
    ''' places Customer and any unrelated tables, the second places Order, and the third places
    ''' OrderLine.
    ''' </summary>
    Public Shared Function GetTablesInInsertOrder(ByVal dst As DataSet) As DataTable()
        'Return a list of tables that have most parent tables first
        CCCCheck.CheckNotNothing(dst, "DataSet")
        'Create an empty list of tables to insert (or populate)
        Dim lst As New List(Of DataTable)(dst.Tables.Count)
        Dim loopcount As Integer = 0
        While lst.Count < dst.Tables.Count
            'Create a temp list of child tables
            Dim lstChild As New List(Of DataTable)(dst.Tables.Count)
            'Look for table parent relation that has no parent
            For Each relation As DataRelation In dst.Relations
                If lst.Contains(relation.ParentTable) = False Then
                    If lstChild.Contains(relation.ChildTable) = False Then
                        lstChild.Add(relation.ChildTable)
                    End If
                End If
            Next
            'Loop through the tables and add any table that is not in the child list and, not already added
            For Each tbl As DataTable In dst.Tables
                If lstChild.Contains(tbl) = False AndAlso lst.Contains(tbl) = False Then
                    lst.Add(tbl)
                End If
            Next
            'Prevent infinite looping
            loopcount += 1
            ' A chain n tables deep needs n passes, so Tables.Count passes is enough for any
            ' acyclic set. A table whose parent is never placed, including one related to itself,
            ' is never added, and the count check below then reports the mismatch.
            If loopcount > dst.Tables.Count Then
                'Cannot calculate the order required so just quit the loop
                Exit While
            End If
        End While
        'Check that loop went ok
        CCCCheck.CheckEquals(dst.Tables.Count, lst.Count, "Count of tables in GetTablesInInsertOrder")
        Return lst.ToArray
    End Function

    Public Shared Function GetRelations(ByVal dst As DataSet) As List(Of DataRelation)
        Dim dsv As CCCDataSet = TryCast(dst, CCCDataSet)
        If dsv IsNot Nothing Then
            Return dsv.GetRelations
        Else
            Dim lst As New List(Of DataRelation)
            For Each relation As DataRelation In dst.Relations
                lst.Add(relation)
            Next
            Return lst
        End If
    End Function

    Public Shared Function GetRelationChildTableName(ByVal dst As DataSet, ByVal rel As DataRelation) As String
        Dim dsv As CCCDataSet = TryCast(dst, CCCDataSet)
        If dsv IsNot Nothing Then
            Return dsv.GetRelationChildTableName(rel)
        Else
            Return rel.ChildTable.TableName
        End If
    End Function

    Public Shared Function GetRelationsInInsertOrder(ByVal dst As DataSet) As DataRelation()
        'Return an array of relations in table order 
        '
        'Loop and build up the relations by going through the tables in insert order
        'Then processing each table in turn and picking all relations
        'that have that table as their child table
        CCCCheck.CheckNotNothing(dst, "DataSet")
        'Create an empty list of relations to insert (or populate)
        Dim lst As New List(Of DataRelation)(dst.Relations.Count)
        'Get the tables in theri parent order
        Dim tbls As DataTable() = GetTablesInInsertOrder(dst)
        Dim loopcount As Integer = 0
        ' When every relation's child table is in tbls, the first pass adds them all. The loop and
        ' its limit only matter when GetTablesInInsertOrder returned fewer tables.
        While lst.Count < dst.Relations.Count
            For Each tbl As DataTable In tbls
                'Now lets add all relations that have a parent table already added add have this table as a child table
                For Each relation As DataRelation In dst.Relations
                    If relation.ChildTable Is tbl Then
                        If lst.Contains(relation) = False Then
                            lst.Add(relation)
                        End If
                    End If
                Next
            Next
            'Prevent infinite looping
            loopcount += 1
            If loopcount > dst.Relations.Count Then
                'Cannot calculate the order required so just quit the loop
                Exit While
            End If
        End While
        'Validate that the process worked well
        CCCCheck.CheckEquals(dst.Relations.Count, lst.Count, "Count of relations in GetRelationsInInsertOrder")
        Return lst.ToArray
    End Function

    Public Overloads Shared Sub AddFilterForRelatedChildData(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal Relation As DataRelation)
        'This routine creates a filter that shows the child records (the LoanNeed for a Assessment Parent)
        'by mathcing the ChildColumn names to the ParentColumn in the current rows
        CCCCheck.CheckNotNothing(Relation, "Relation")
        CCCCheck.CheckNotNothing(Filter, "Filter")
        AddFilterForRelatedRows(Filter, Relation.ParentTable.Select, Relation.ParentColumns, Relation.ChildColumns)
    End Sub

    Public Overloads Shared Sub AddFilterForRelatedChildDataRow(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal Relation As DataRelation, ByVal row As DataRow)
        'This routine creates a filter that shows the child records (the LoanNeed for a Assessment Parent)
        'by mathcing the ChildColumn names to the ParentColumn in a single current rows
        CCCCheck.CheckNotNothing(Relation, "Relation")
        CCCCheck.CheckNotNothing(Filter, "Filter")
        Dim lst As New List(Of DataRow)
        lst.Add(row)
        AddFilterForRelatedRows(Filter, lst.ToArray, Relation.ParentColumns, Relation.ChildColumns)
    End Sub

    Public Overloads Shared Sub AddFilterForRelatedParentData(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal Relation As DataRelation)
        'This routine creates a filter that shows the parent records (the Current Assessment for a LoanNeed child)
        'by mathcing the ParentColumn names to the ChildColumn in the current rows
        CCCCheck.CheckNotNothing(Relation, "Relation")
        CCCCheck.CheckNotNothing(Filter, "Filter")
        AddFilterForRelatedRows(Filter, Relation.ChildTable.Select, Relation.ChildColumns, Relation.ParentColumns)
    End Sub

    Public Overloads Shared Sub AddFilterForRelatedRows(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal MainRows() As DataRow, ByVal MainColumn As DataColumn, ByVal RelatedColumn As DataColumn)
        AddFilterForRelatedRows(Filter, MainRows, New DataColumn() {MainColumn}, New DataColumn() {RelatedColumn})
    End Sub

    Public Overloads Shared Sub AddFilterForRelatedRows_Row(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal MainRows() As DataRow, ByVal MainColumn As DataColumn, ByVal RelatedColumn As DataColumn)
        AddFilterForRelatedRows(Filter, MainRows, New DataColumn() {MainColumn}, New DataColumn() {RelatedColumn})
    End Sub

    ''' <summary>
    ''' A single column builds an equality or IsBlank test for one row, or an InList of distinct
    ''' values for several. Several columns build one bracket of ANDed equalities per row, with the
    ''' brackets ORed together.
    ''' </summary>
    Public Overloads Shared Sub AddFilterForRelatedRows(ByVal Filter As CCC_DataView_FilterExpressionDataTable, ByVal MainRows() As DataRow, ByVal MainColumns() As DataColumn, ByVal RelatedColumns() As DataColumn)
        'This routine creates a filter that shows the child/parent records 
        'by mathcing the ChildColumn names to the ParentColumn in the current rows
        '
        'To do this then the filter uses the following style
        '       (Minimum = ? - CompositeParent = ?) OR (Minimum = ? - CompositeParent = ? - ...)    (one subgroup for each row)
        'This group must then match each ParentColumn/ChildColumn parameter
        '       (Assessment = ? AND CompositeParent = ?)
        CCCCheck.CheckNotNothing(Filter, "Filter")
        CCCCheck.CheckNotNothing(MainRows, "MainRows")
        CCCCheck.CheckNotNothing(MainColumns, "MainColumns")
        CCCCheck.CheckNotNothing(RelatedColumns, "RelatedColumns")
        ' Only MainColumns is checked for length. RelatedColumns(0) is assumed to exist and to
        ' pair with it.
        If MainColumns.Length = 1 Then  'Assume relation and related columns match
            Dim MainColumn As DataColumn = MainColumns(0)
            Dim RelatedColumn As DataColumn = RelatedColumns(0)
            'Use a nice simple match all here....
            If MainRows.Length = 1 Then
                'If we only have a single row then set brackets in list, because it makes a more readable filter
                Dim value As Object = MainRows.FirstOrDefault()(MainColumn)
                ' A blank key value becomes an IsBlank test rather than an equality.
                If CCCBlankLibrary.IsBlank(value) = False Then
                    'Add the filter for the single constant
                    Filter.SetColumnFilter(RelatedColumn, value)
                Else
                    'filter for BLANks is special, cannot use the value as the final object is
                    'set to NOT equals blank (rather than IS EQUAL TO BLANK)
                    '
                    'Therefore use IS BLANK filter here
                    Filter.SetColumnFilter(RelatedColumn, "", FilterOperator.OperatorIsBlank)
                End If
            Else
                ' The list holds distinct non-null values without quotes. For key values 4, 7, 4
                ' and null it is "4,7", and rows with a null key are not represented.
                Dim ListOfData As String = GetListFromColumnAndRows(MainColumn, MainRows, False, False)
                ' The list is empty when there are no rows or every value is null, and the filter
                ' then asks for blank.
                If Len(ListOfData) > 0 Then
                    'If we have some data to match then add it
                    Filter.AddRow(LogicAndOr.And, RelatedColumn, FilterOperator.OperatorInList, ListOfData, False)
                Else
                    'If all values are null then we need to show this as such
                    Filter.AddRow(LogicAndOr.And, RelatedColumn, FilterOperator.OperatorIsBlank, "", False)
                End If
            End If
        Else
            ' The outer bracket keeps the ORed row groups together against any other rows already
            ' in the filter.
            Filter.StartBracketBlock()
            For main_row_index = 0 To MainRows.Length - 1
                Dim mainrow As DataRow = MainRows(main_row_index)
                'Normally we just use this block of AND stuff
                Filter.StartBracketBlock()
                For i = 0 To MainColumns.Length - 1
                    Dim AndOr As LogicAndOr
                    ' The first column of every row after the first uses Or, which joins the row
                    ' brackets. For columns A and B over two rows this gives ((A=1 AND B=2) OR
                    ' (A=3 AND B=4)).
                    If i = 0 AndAlso main_row_index > 0 Then
                        'To be safe we should now use a giant list for large numver of rows
                        'However this has problems if you add two filters to a column
                        'So for now we will do what we always have done and assume that only the last and the first columns really matter
                        '
                        '   i.e. select xxxx where (aa = bb AND (bb.BusinessObjectID = 1 AND bb.CompositeParentID = 57) OR (bb.BusinessObjectID = 3 AND bb.CompositeParentID = 457))
                        AndOr = LogicAndOr.Or 'Note AndOr is ignored for first row id an OR is used as no AND
                    Else
                        AndOr = LogicAndOr.And
                    End If
                    If GetRowIsColumnNull(mainrow, MainColumns(i)) = False Then
                        Filter.AddRow(AndOr, RelatedColumns(i), FilterOperator.OperatorEquals, GetRowItemData(mainrow, MainColumns(i)), False)
                    Else
                        Filter.AddRow(AndOr, RelatedColumns(i), FilterOperator.OperatorIsBlank, Nothing, False)
                    End If
                Next
                Filter.EndBracketBlock()
            Next
            Filter.EndBracketBlock()
        End If
    End Sub

    ''' <summary>
    ''' Detached has no DataViewRowState counterpart and is dropped. Modified maps to
    ''' ModifiedCurrent only. Zero gives None.
    ''' </summary>
    Public Shared Function ConvertRowVersionToRowViewState(ByVal RowVersions As DataRowState) As DataViewRowState
        'Use an OR operator to combine multiple values rather than a plus sign
        'this ensures that if the same row version is repeated then no data is lost!
        '
        'For Instance if we did this   ViewState = SubView.RowState + CallingView.RowState
        'If SubView.RowState was Any and CallingView.RowState was Inserted then we would end up with Delete as we
        'ADD it twice!!! (Which rolls around back to zero)  ie Any = 0 + 
        Dim ViewState As DataViewRowState
        If (RowVersions And DataRowState.Added) = DataRowState.Added Then
            ViewState = ViewState Or DataViewRowState.Added
        End If
        If (RowVersions And DataRowState.Deleted) = DataRowState.Deleted Then
            ViewState = ViewState Or DataViewRowState.Deleted
        End If
        If (RowVersions And DataRowState.Modified) = DataRowState.Modified Then
            ViewState = ViewState Or DataViewRowState.ModifiedCurrent
        End If
        If (RowVersions And DataRowState.Unchanged) = DataRowState.Unchanged Then
            ViewState = ViewState Or DataViewRowState.Unchanged
        End If
        Return ViewState
    End Function

    Public Overloads Shared Function GetRowItemData(Of T)(ByVal row As DataRow, ByVal col As DataColumn) As T
        Return CCCDataTypeConverter.Convert(Of T)(GetRowItemData(row, col))
    End Function

    Public Overloads Shared Function GetRowItemData(ByVal row As DataRow, ByVal col As DataColumn) As Object
        'Act as this central method uses the col for the table the row belongs to
        col = EnsureColumnIsFromTable(row.Table, col)
        'This will use the original data (rather than any other version) if a record is Deleted or modified to reset the record to an earlier version
        'Delete means if you reject the  changes you go back to the original delete
        'Modify means if you reject the changes you go back to the original delete
        '
        'MAKE sure that any compressed data is unzipped back before we call the GetItemDefault as it will generally
        'delete the underlying values to match it schema needs
        CCCCompressionLibrary.EnsureDataIsDecompressed(row, col)
        ' Reading the Default version of a Deleted row raises DeletedRowInaccessibleException in
        ' ADO.NET, so deleted rows are read from their Original version.
        Dim version As DataRowVersion = GetAppropriateRowversion(row)
        Dim ReturnValue As Object = row(col, version)
        'Quick run through if it is null, probably won't ever happen...
        'but to clean up the way we have processed in past...
        If CCCBlankLibrary.IsNull(ReturnValue) Then
            ' DBNull is turned into Nothing so that callers only ever see one form of null.
            ReturnValue = Nothing
        End If
        If CCCBlankLibrary.IsBlank(ReturnValue) Then
            ' These two column names are computed from the table or row only when the stored value
            ' is blank. A stored non-blank value always wins.
            If col.ColumnName = "_TableDataSourceID" Then
                Dim cccTbl As CCCDataTable = TryCast(row.Table, CCCDataTable)
                If cccTbl IsNot Nothing Then
                    ReturnValue = cccTbl.DataSourceID
                End If
            ElseIf col.ColumnName = "_TableSinglePKValue" Then
                'Now the primary key value
                Dim cccRow As CCCDataRow = TryCast(row, CCCDataRow)
                If cccRow IsNot Nothing Then
                    ReturnValue = cccRow.RowPrimaryKey
                End If
            End If
        End If

        Return ReturnValue
    End Function

    Public Shared Sub SetRowItemData(ByVal row As DataRow, ByVal col As DataColumn, ByVal Value As Object)
        'Decide if we are using the new feature or not by call to see if the row is in a CC table and that datatable has the fature set ON
        Dim UseNewFeature As Boolean = False
        Dim cccTbl As CCCDataTable = TryCast(row.Table, CCCDataTable)
        If cccTbl IsNot Nothing Then
            UseNewFeature = cccTbl.OnlySetRowItemDataIfValueChanged
        End If
        SetRowItemData(row, col, Value, UseNewFeature)
    End Sub

    ''' <summary>
    ''' Nothing always becomes DBNull. A blank or all-space value also becomes DBNull for every
    ''' column type except String, so "  " stored into an Integer column gives null, while a String
    ''' column passes it to the converter instead.
    ''' </summary>
    Public Shared Sub SetRowItemData(ByVal row As DataRow, ByVal col As DataColumn, ByVal Value As Object, ByVal OnlySetRowItemDataIfValueChanged As Boolean)
        Dim NewValue As Object
        'With the nullable columns this bit is awful, we cannot just set the value as the correct blank values are 
        'SET for some columns (ie IsBlank default column setting)
        If Value Is Nothing Then
            'ok so just set to null and be done with it
            NewValue = DBNull.Value
        ElseIf CCCBlankLibrary.IsBlankIgnoreSpaces(Value) AndAlso col.DataType IsNot CCCTypeLibrary.StringType Then
            'OK so on non-strings if we pass a blank value then set null
            NewValue = DBNull.Value
        Else
            'ok so do the conversion to the target type as normal....
            NewValue = CCCDataTypeConverter.Convert(Value, col.DataType)
        End If 'IF NOTHING VALUE

        Dim Table As DataTable = row.Table
        col = EnsureColumnIsFromTable(Table, col)
        Dim tbl As CCCDataTable = TryCast(Table, CCCDataTable)
        Dim DoSetting As Boolean = True
        If OnlySetRowItemDataIfValueChanged Then
            'Now check if it has changed or not to avoid setting the value (which wipes out the underlying original value if we do so even if setting the value to the same value is set)
            Dim CurrentValue As Object = GetRowItemData(row, col)
            ' The raw value and the converted value are both compared with the current one. If
            ' either matches, the assignment is skipped, so the row's state and original version
            ' are not touched.
            If CCCDataTypeConverter.IsEqual(Value, CurrentValue) OrElse CCCDataTypeConverter.IsEqual(NewValue, CurrentValue) Then
                DoSetting = False
            End If
        End If
        If DoSetting Then
            row(col) = NewValue
            Dim Column As CCCDataColumn = TryCast(col, CCCDataColumn)
            If Column IsNot Nothing AndAlso tbl IsNot Nothing Then
                ' IsColumnLoadedIgnore belongs to the column, not the row. Setting one value on an
                ' Added, Detached or Modified row flags the column for every row of the table.
                ' Unchanged rows never set it.
                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Detached OrElse row.RowState = DataRowState.Modified Then
                    'Just set the IsLoadINg flag quietly now
                    Column.IsColumnLoadedIgnore = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing comes back when the resolved column is not a CCCDataColumn.
    ''' </summary>
    Public Shared Function EnsureColumnIsFromTable(ByVal tbl As CCCDataTable, ByVal col As CCCDataColumn) As CCCDataColumn
        Return TryCast(EnsureColumnIsFromTable(CType(tbl, DataTable), CType(col, DataColumn)), CCCDataColumn)
    End Function

    ''' <summary>
    ''' Maps col to the equivalent column of tbl. The same table returns col itself. For related
    ''' table types it uses the same ordinal when column counts match and the names agree, otherwise
    ''' it looks the column up by name. Unrelated table types throw ArgumentException.
    ''' </summary>
    Public Shared Function EnsureColumnIsFromTable(ByVal tbl As DataTable, ByVal col As DataColumn) As DataColumn
        CCCCheck.CheckNotNothing(col, "DataColumn")
        'In some cases create a copy of the Column and makeit equivalent to the one in the table
        Dim ReturnCol As DataColumn = Nothing
        If tbl Is col.Table Then
            ReturnCol = col
            'ELSE IF SOURCE AND DEST ARE INHERITED FROM EACH OTHER
        ElseIf CCCTypeLibrary.IsSameOrInheritedFrom(tbl.GetType, col.Table.GetType) OrElse CCCTypeLibrary.IsSameOrInheritedFrom(col.Table.GetType, tbl.GetType) Then
            'OK so if the table has the same number of columns
            'and this one has the same ordinal in that table with 
            'the same name then we can use it but otherwise
            'we may as well try to find the first column...
            If tbl.Columns.Count = col.Table.Columns.Count Then
                ReturnCol = tbl.Columns(col.Ordinal)
                If ReturnCol.ColumnName <> col.ColumnName Then
                    'If this is a mismatch then reset it to nothing
                    ReturnCol = Nothing
                End If
            End If
            If ReturnCol Is Nothing Then
                ' FindColumn is called with AddColumnIfNeeded left at True. A CCCDataTable may
                ' therefore gain the column from its definition here, and Nothing is returned when
                ' it cannot.
                ReturnCol = FindColumn(tbl, col.ColumnName)
            End If
            'done
        Else
            'throw an error
            Throw New ArgumentException("The '" & col.ColumnName & "' DataColumn does not belong to the '" & tbl.TableName & "' DataTable")
        End If
        'Return the new column
        Return ReturnCol
    End Function

    ''' <summary>
    ''' This resolves the column the same way as EnsureColumnIsFromTable but returns False instead
    ''' of throwing for unrelated table types. The name lookup may still add the column to a
    ''' CCCDataTable as a side effect.
    ''' </summary>
    Public Shared Function IsColumnFromTable(ByVal tbl As DataTable, ByVal col As DataColumn) As Boolean
        'In some cases create a copy of the Column and makeit equivalent to the one in the table
        Dim ReturnCol As DataColumn = Nothing
        If tbl Is col.Table Then
            ReturnCol = col
            'ELSE IF SOURCE AND DEST ARE INHERITED FROM EACH OTHER
        ElseIf CCCTypeLibrary.IsSameOrInheritedFrom(tbl.GetType, col.Table.GetType) OrElse CCCTypeLibrary.IsSameOrInheritedFrom(col.Table.GetType, tbl.GetType) Then
            'OK so if the table has the same number of columns
            'and this one has the same ordinal in that table with 
            'the same name then we can use it but otherwise
            'we may as well try to find the first column...
            If tbl.Columns.Count = col.Table.Columns.Count Then
                ReturnCol = tbl.Columns(col.Ordinal)
                If ReturnCol.ColumnName <> col.ColumnName Then
                    'If this is a mismatch then reset it to nothing
                    ReturnCol = Nothing
                End If
            End If
            If ReturnCol Is Nothing Then
                ReturnCol = FindColumn(tbl, col.ColumnName)
            End If
        End If
        'Return the new column
        Return ReturnCol IsNot Nothing
    End Function

    ''' <summary>
    ''' Columns are matched on column and table names, so copies from different DataSets with equal
    ''' table names count as the same column.
    ''' </summary>
    Public Shared Function IsSameColumn(ByVal Column1 As DataColumn, ByVal Column2 As DataColumn) As Boolean
        'Check if two column references are really referring to the same object
        'This may sound daft but okay some of the more complex magic here allows us to turn
        'one column into a totally different object type but refering to the same column in the 
        'underlying table...
        '
        'May be different object types depending if in the table or in a filter/view etc
        '
        'May even be differnt references to the same object which we must be able to deal with
        If Column1 Is Column2 Then
            Return True
        Else
            'Next we might have a column and a copy of  a column (of the same object or view
            'in which case the  table names and column names will match 
            Return (Column1.ColumnName = Column2.ColumnName) AndAlso (Column1.Table.TableName = Column2.Table.TableName)
        End If
    End Function

    Public Shared Function GetRowIsColumnNull(ByVal row As DataRow, ByVal col As DataColumn) As Boolean
        Dim version As DataRowVersion = GetAppropriateRowversion(row)
        col = EnsureColumnIsFromTable(row.Table, col)
        Return row.IsNull(col, version)
    End Function

    ''' <summary>
    ''' Deleted rows only have an Original version. Default means Proposed during an edit and
    ''' Current otherwise.
    ''' </summary>
    Public Shared Function GetAppropriateRowversion(ByVal row As DataRow) As DataRowVersion
        Select Case row.RowState
            Case DataRowState.Deleted  'Defaults to the original version in this state
                Return DataRowVersion.Original
            Case Else
                Return DataRowVersion.Default
        End Select
    End Function

    ''' <summary>
    ''' Values come back in PrimaryKey column order. For the table named CCC_DataSource_OfflineInfo
    ''' the DataSourceID column is left out, so the array is shorter than the key. A table without a
    ''' key gives an empty array.
    ''' </summary>
    Public Shared Function GetPrimaryKeyValues(ByVal row As DataRow) As Object()
        Dim lstValues As New List(Of Object)
        Dim tbl As DataTable = row.Table
        'knock up a rwquote for the pk
        Dim CCCTable As CCCDataTable = TryCast(row.Table, CCCDataTable)
        Dim tablepk As DataColumn()
        If CCCTable IsNot Nothing Then
            tablepk = CCCTable.PrimaryKey
        Else
            tablepk = tbl.PrimaryKey
        End If
        For Each col As DataColumn In tablepk
            If row.Table.TableName = "CCC_DataSource_OfflineInfo" Then
                If col.ColumnName <> "DataSourceID" Then
                    lstValues.Add(GetRowItemData(row, col))
                End If
            Else
                lstValues.Add(GetRowItemData(row, col))
            End If
        Next
        Return lstValues.ToArray
    End Function

    ''' <summary>
    ''' PKValues is indexed by key-column position. That includes the DataSourceID position skipped
    ''' for CCC_DataSource_OfflineInfo, and it must have at least as many entries as there are key
    ''' columns.
    ''' </summary>
    Public Shared Sub SetPrimaryKeyValues(ByVal row As DataRow, ByVal PKValues() As Object)
        Dim tbl As DataTable = row.Table
        'Now set the items in the row
        Dim CCCTable As CCCDataTable = TryCast(row.Table, CCCDataTable)
        Dim PKColumnsInTable As DataColumn()
        If CCCTable IsNot Nothing Then
            PKColumnsInTable = CCCTable.PrimaryKey
        Else
            PKColumnsInTable = tbl.PrimaryKey
        End If
        For i = 0 To PKColumnsInTable.Count - 1
            Dim col As DataColumn = PKColumnsInTable(i)
            Dim Value As Object = PKValues(i)
            If row.Table.TableName = "CCC_DataSource_OfflineInfo" Then
                If col.ColumnName <> "DataSourceID" Then
                    SetRowItemData(row, col, Value)
                End If
            Else
                SetRowItemData(row, col, Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A single key returns its raw value. A composite key returns the trimmed parts joined by ",
    ''' ", so keys 12 and "AB " give "12, AB". A table without a key gives Nothing.
    ''' </summary>
    Public Shared Function GetSinglePrimaryKeyValue(ByVal row As DataRow) As Object
        Dim Values() As Object = GetPrimaryKeyValues(row)
        If Values.Length = 1 Then
            Return Values(0)
        Else
            Dim text As New System.Text.StringBuilder
            For Each value In Values
                If text.Length > 0 Then
                    text.Append(", ")
                End If
                Dim s As String = CCCDataTypeConverter.TryConvert(Of String)(value)
                s = CCCBlankLibrary.NoBlank(s, "")
                text.Append(s.Trim)
            Next
            If text.Length > 0 Then
                Return text.ToString
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Only the values are compared, so rows from different tables with equal keys count as equal.
    ''' </summary>
    Public Shared Function GetIsPrimaryKeyEqual(ByVal row1 As DataRow, ByVal row2 As DataRow) As Boolean
        'Just use the Array check from the GetPrimaryKeyValues
        Dim row1PKValues() As Object = GetPrimaryKeyValues(row1)
        Dim row2PKValues() As Object = GetPrimaryKeyValues(row2)
        Return CCCArrayLibrary.IsArrayEqual(row1PKValues, row2PKValues)
    End Function

    Public Shared Function GetAutoIncrementColumns(ByVal tbl As DataTable) As DataColumn()
        Dim lst As New List(Of DataColumn)
        For Each col As DataColumn In tbl.Columns
            If col.AutoIncrement Then
                lst.Add(col)
            End If
        Next
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' The array is only ever trimmed, never padded. Five values for three columns keep the first
    ''' three, and two values for three columns come back as the same array instance.
    ''' </summary>
    Public Shared Function ResizeValueArrayForTable(ByVal Values() As Object, ByVal DataTable As DataTable) As Object()
        'This function will trim the values array to match the number of columns in the dataTable if there are fewer 
        'data columns than array elements otherwise it is unchanged
        '
        'THis is used when the values are written to a datatable and the user is allowed to extend the tables columns dynamically
        '
        'This makes sure that when written to the table the extra columns are quietly ignored
        'if not true then the values must match exactly!
        CCCCheck.CheckNotNothing(Values, "Values()")
        CCCCheck.CheckNotNothing(DataTable, "DataTable")
        Dim ReturnValues() As Object
        If Values.Length > DataTable.Columns.Count Then
            Dim lst As New List(Of Object)
            For I = 0 To DataTable.Columns.Count - 1
                lst.Add(Values(I))
            Next
            ReturnValues = lst.ToArray
        Else
            ReturnValues = Values
        End If
        Return ReturnValues
    End Function

    ''' <summary>
    ''' Only columns named in the view are copied, and both tables may gain those columns through
    ''' FindColumn. Nothing is copied unless both rows belong to CCCDataTables.
    ''' </summary>
    Public Shared Sub CopyRowData(ByVal SourceRow As DataRow, ByVal DestinationRow As DataRow, ByVal View As CCCDataViewDataSet)
        'This row rolls down table to table for the rows with columns matching those in the view
        Dim SourceTable As CCCDataTable = TryCast(SourceRow.Table, CCCDataTable)
        Dim DestTable As CCCDataTable = TryCast(DestinationRow.Table, CCCDataTable)
        If SourceTable IsNot Nothing AndAlso DestTable IsNot Nothing Then
            ' Only the view's current column rows are used.
            For Each col As FENSALIX_DataView_ColumnRow In View.Columns.Select
                Dim DestinationColumn As CCCDataColumn = DestTable.FindColumn(col.DataViewColumnName, True)
                Dim SourceColumn As CCCDataColumn = SourceTable.FindColumn(col.DataViewColumnName, True)
                If DestinationColumn IsNot Nothing AndAlso SourceColumn IsNot Nothing AndAlso Len(SourceColumn.Expression) = 0 Then
                    SetRowItemData(DestinationRow, DestinationColumn, GetRowItemData(SourceRow, SourceColumn))
                    ' The loaded flags are combined with Or, so a copy can set them but never
                    ' clears them.
                    DestinationColumn.IsColumnLoadedIgnore = DestinationColumn.IsColumnLoadedIgnore Or SourceColumn.IsColumnLoadedIgnore
                    DestinationColumn.IsColumnLoaded = DestinationColumn.IsColumnLoaded Or SourceColumn.IsColumnLoaded
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every non-expression source column is resolved in the destination table and copied. Table
    ''' types unrelated to each other make EnsureColumnIsFromTable throw ArgumentException.
    ''' </summary>
    Public Shared Sub CopyRowData(ByVal SourceRow As DataRow, ByVal DestinationRow As DataRow)
        'We cannot use "Destination.Load(Source) as this class overrides the IDataReader.Load method!
        'If we do so then we ONLY use a CCC view of the source data to restric
        Dim SourceTable As DataTable = SourceRow.Table
        Dim DestinationTable As DataTable = DestinationRow.Table
        'Only do this if we have a matching table
        For Each sourceColumn As DataColumn In SourceTable.Columns
            ' Expression columns are computed and read-only in ADO.NET, so assigning to them would
            ' fail.
            If Len(sourceColumn.Expression) = 0 Then
                'If expressions then skip
                Dim DestinationColumn As DataColumn = EnsureColumnIsFromTable(DestinationTable, sourceColumn)
                ' Nothing here means the name could not be found or added, and the column is
                ' skipped.
                If DestinationColumn IsNot Nothing Then
                    SetRowItemData(DestinationRow, DestinationColumn, GetRowItemData(SourceRow, sourceColumn))
                    If CCCTypeLibrary.IsSameOrInheritedFrom(sourceColumn, GetType(CCCDataColumn)) AndAlso CCCTypeLibrary.IsSameOrInheritedFrom(DestinationColumn, GetType(CCCDataColumn)) Then
                        'Copy Is Loading flag to ensure that it is loaded
                        Dim SrcCol As CCCDataColumn = CType(sourceColumn, CCCDataColumn)
                        Dim DstCol As CCCDataColumn = CType(DestinationColumn, CCCDataColumn)
                        DstCol.IsColumnLoadedIgnore = DstCol.IsColumnLoadedIgnore Or SrcCol.IsColumnLoadedIgnore
                        DstCol.IsColumnLoaded = DstCol.IsColumnLoaded Or SrcCol.IsColumnLoaded
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every row in Rows is copied, including rows marked Deleted. Their original values are read,
    ''' so each one arrives in the destination as a new Added row.
    ''' </summary>
    Public Shared Sub CopyTableData(ByVal SourceTable As DataTable, ByVal DestinationDataTable As DataTable)
        'First create a destination record
        For Each SrcRow As DataRow In SourceTable.Rows
            'Now create a new row and copy the data back
            Dim row As DataRow = DestinationDataTable.NewRow
            CopyRowData(SrcRow, row)
            DestinationDataTable.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Tables are matched by TableName and copied in SourceDataSet.Tables order, not in
    ''' GetTablesInInsertOrder order. Source tables with no match are skipped.
    ''' </summary>
    Public Shared Sub CopyDataSetData(ByVal SourceDataSet As DataSet, ByVal DestinationDataSet As DataSet)
        'Loop, on all tables and copy back to the CCC_DataView tables, using instanced relations where possible
        For Each SrcTbl As DataTable In SourceDataSet.Tables
            If DestinationDataSet.Tables.Contains(SrcTbl.TableName) Then
                Dim DestTbl As DataTable = DestinationDataSet.Tables(SrcTbl.TableName)
                CopyTableData(SrcTbl, DestTbl)
            End If
        Next
    End Sub

    Public Overloads Shared Function LoadDataRow(ByVal DestinationTable As DataTable, ByVal RowToCopyFrom As DataRow, ByVal AcceptChanges As Boolean, Optional ByVal View As CCCDataViewDataSet = Nothing) As DataRow
        'Temporarily switching off the loading flag (IsColumnLoadedIgnore) as this is only required if the data is actually being 
        'overwritten!  This will stop ENDLOAD from throwing the LoadDataRow errors anyway....
        Dim Table As CCCDataTable = TryCast(DestinationTable, CCCDataTable)
        If Table IsNot Nothing Then
            ' BeginLoadData suspends notifications, index upkeep and constraint checks until
            ' EndLoadData. EndLoadData checks the constraints again and can raise a
            ' ConstraintException.
            Table.BeginLoadData()
        End If
        Dim row As DataRow = Nothing
        Dim SrcTable As DataTable = RowToCopyFrom.Table
        Dim PKValues() As Object = GetPrimaryKeyValues(RowToCopyFrom)
        If PKValues IsNot Nothing AndAlso PKValues.Length > 0 Then
            If Table IsNot Nothing Then
                row = Table.FindMatchingRow(PKValues)
            Else
                If DestinationTable.PrimaryKey IsNot Nothing AndAlso DestinationTable.PrimaryKey.Length > 0 Then
                    row = DestinationTable.Rows.Find(PKValues)
                End If
            End If
        End If
        If row Is Nothing Then
            row = DestinationTable.NewRow
        End If
        ' The destination's search score is read before the copy and written back after it, so
        ' overwriting a found row does not lose its score. A new row reads null and skips the
        ' restore.
        Dim Score As Integer? = Nothing
        If DestinationTable.Columns.Contains(CCCDataTable.SearchScoreColumnName) Then
            Score = CCCDataTypeConverter.TryConvert(Of System.Nullable(Of Integer))(row(CCCDataTable.SearchScoreColumnName))
        End If
        If View IsNot Nothing Then
            CopyRowData(RowToCopyFrom, row, View)
        Else
            CopyRowData(RowToCopyFrom, row)
        End If
        If Score.HasValue Then
            row.Item(CCCDataTable.SearchScoreColumnName) = Score
        End If
        ' Only a newly created row is still Detached. A row found by key is already in the table.
        If row.RowState = DataRowState.Detached Then
            DestinationTable.Rows.Add(row)
        End If
        'Accept changes so that all the changes can be rolled back
        If AcceptChanges Then
            ' AcceptChanges makes the copied values the row's original version, so the row reads
            ' Unchanged and RejectChanges no longer returns to the values it held before the copy.
            row.AcceptChanges()
        End If
        If Table IsNot Nothing Then
            Table.EndLoadData()
        End If
        Return row
    End Function

    ''' <summary>
    ''' Each changed table adds one line, and tables without changes add nothing.
    ''' </summary>
    Public Shared Function SummariseDataSetChanges(ByVal dst As DataSet) As String
        'Generate summary of the changes to the dataset, the summary should look like:
        '    Customer: 2 Added rows, 3 Changed rows, 1 Deleted row
        'or
        '    Customer: 1 Added row, 3 Changed rows
        CCCCheck.CheckNotNothing(dst, "DataSet")
        Dim sb As New Text.StringBuilder
        For Each tbl As DataTable In dst.Tables
            AddSummaryForDataTableChanges(sb, tbl)
        Next
        Return sb.ToString
    End Function

    Public Shared Sub AddSummaryForDataTableChanges(ByVal sb As Text.StringBuilder, ByVal tbl As DataTable)
        'Generate list of changes to this table
        '       Asset: 1 Inserted row, 9 Updated rows
        'takes account of any records that have been flagged as deleted
        '
        'WARNING: This function does NOT accept deleted rows
        '
        'Make sure that this function is called BEFORE you perform a .accept then can you miss 
        'some of the column values as the DataRowVersion object cannot return them
        '
        CCCCheck.CheckNotNothing(sb, "StringBuilder")
        CCCCheck.CheckNotNothing(tbl, "tbl")
        Dim AddedRows As Integer = GetRowCountForDataTableChanges(tbl, DataViewRowState.Added)
        ' ModifiedCurrent counts each modified row once.
        Dim UpdatedRows As Integer = GetRowCountForDataTableChanges(tbl, DataViewRowState.ModifiedCurrent)
        Dim DeletedRows As Integer = GetRowCountForDataTableChanges(tbl, DataViewRowState.Deleted)
        Dim Summary As String = GetSummaryForDataTableChanges(tbl, AddedRows, UpdatedRows, DeletedRows)
        sb.Append(Summary)
    End Sub

    Public Shared Function GetSummaryForDataTableChanges(ByVal tbl As DataTable, ByVal AddedRows As Integer, ByVal ModifiedRows As Integer, ByVal DeletedRows As Integer) As String
        CCCCheck.CheckNotNothing(tbl, "tbl")
        Dim Summary As String = ""
        Dim CCCTbl As CCCDataTable = TryCast(tbl, CCCDataTable)
        If CCCTbl IsNot Nothing Then
            Summary = CCCTbl.GetSummaryForDataTableChanges(AddedRows, ModifiedRows, DeletedRows)
        Else
            Summary = GetSummaryForDataTableChangesCore(tbl, AddedRows, ModifiedRows, DeletedRows)
        End If
        Return Summary
    End Function

    ''' <summary>
    ''' A CCCDataTable without a definition row falls back to the table name.
    ''' </summary>
    Public Shared Function GetTableCaption(ByVal table As DataTable) As String
        Dim tbl As CCCDataTable = TryCast(table, CCCDataTable)
        If tbl IsNot Nothing AndAlso tbl.DataSourceDefinitionRow IsNot Nothing Then
            Return tbl.DataSourceDefinitionRow.Caption
        Else
            Return table.TableName
        End If
    End Function

    ''' <summary>
    ''' For 2 added, 0 modified and 1 deleted row this gives " - Customer: 2 Added rows, 1 Deleted
    ''' row" followed by a newline. All zero gives "".
    ''' </summary>
    Friend Shared Function GetSummaryForDataTableChangesCore(ByVal tbl As DataTable, ByVal AddedRows As Integer, ByVal ModifiedRows As Integer, ByVal DeletedRows As Integer) As String
        Dim sb As New Text.StringBuilder
        'If I have got some changes then generate a textual summary for this
        If AddedRows > 0 OrElse ModifiedRows > 0 OrElse DeletedRows > 0 Then
            Dim caption As String = GetTableCaption(tbl)
            sb.Append(" - ").Append(caption).Append(": ")
            If AddedRows = 1 Then
                sb.Append(AddedRows).Append(" Added row")
            ElseIf AddedRows > 1 Then
                sb.Append(AddedRows).Append(" Added rows")
            End If
            ' Commas only go between parts that are present.
            If AddedRows > 0 AndAlso ModifiedRows > 0 Then
                sb.Append(", ")
            End If
            If ModifiedRows = 1 Then
                sb.Append(ModifiedRows).Append(" Modified row")
            ElseIf ModifiedRows > 1 Then
                sb.Append(ModifiedRows).Append(" Modified rows")
            End If
            If AddedRows > 0 OrElse ModifiedRows > 0 Then
                If DeletedRows > 0 Then
                    sb.Append(", ")
                End If
            End If
            If DeletedRows = 1 Then
                sb.Append(DeletedRows).Append(" Deleted row")
            ElseIf DeletedRows > 1 Then
                sb.Append(DeletedRows).Append(" Deleted rows")
            End If
            sb.AppendLine()
        End If
        Return sb.ToString
    End Function

    Friend Shared Function GetRowCountForDataTableChangesCore(ByVal tbl As DataTable, ByVal recordStates As DataViewRowState) As Integer
        CCCCheck.CheckNotNothing(tbl, "tbl")
        Return tbl.Select("", "", recordStates).Length
    End Function

    Public Shared Function GetRowCountForDataTableChanges(ByVal tbl As DataTable, ByVal recordStates As DataViewRowState) As Integer
        CCCCheck.CheckNotNothing(tbl, "tbl")
        Dim cnt As Integer = 0
        Dim cccTable As CCCDataTable = TryCast(tbl, CCCDataTable)
        If cccTable IsNot Nothing Then
            cnt = cccTable.GetRowCountForDataTableChanges(recordStates)
        Else
            cnt = GetRowCountForDataTableChangesCore(tbl, recordStates)
        End If
        Return cnt
    End Function

    Public Shared Function GetRowCountForDataTableChangesBasedOnValueChanged(ByVal tbl As DataTable, ByVal recordStates As DataViewRowState) As Integer
        CCCCheck.CheckNotNothing(tbl, "tbl")
        'This function counts changes based on if value changed basis for this table
        '
        'This works as normal ADO.NET function will set something to changed when a value is reset back to its original value
        '
        'This function returns the correct number of changed records is this condition is met
        '
        'This function cannot handle deleted changes so always returns the actual row count if delete is included
        Dim Rows As Integer = 0
        Dim rowarr() As DataRow = tbl.Select("", "", recordStates)
        ' Only Added or Deleted on its own returns the raw count. Any other state must select rows
        ' that have both a Current and an Original version, such as ModifiedCurrent, because every
        ' column is read in both versions. Added rows have no Original version and Deleted rows
        ' have no Current version.
        If recordStates = DataViewRowState.Added OrElse recordStates = DataViewRowState.Deleted Then
            Rows = rowarr.Length
        Else
            For Each row As DataRow In rowarr
                For Each column As DataColumn In row.Table.Columns
                    Dim Value As Object = row(column, DataRowVersion.Current)
                    Dim OrigValue As Object = row(column, DataRowVersion.Original)
                    ' A value edited from 5 to 6 and back to 5 counts as unchanged here, even
                    ' though ADO.NET still reports the row as Modified. DBNull is a single
                    ' instance, so two nulls compare equal.
                    If Object.Equals(Value, OrigValue) = False Then
                        Rows += 1
                        Exit For
                    End If
                Next
            Next
        End If
        Return Rows
    End Function

    Public Shared Sub MakeDataSetReadOnly(ByVal dst As DataSet)
        'Loops though all DataTables in this data set and ensures that all columns are  read only if the value is not an evaluatal
        'feild
        '   WHY???
        ' although this does not block Insert/Update/Delete with ADO.NET DataTables it does tell the control to switch to a
        'readonly display which is very important as it looks far nicer and, no edit box to confuse people!
        CCCCheck.CheckNotNothing(dst, "DataSet")
        For Each tbl As DataTable In dst.Tables
            MakeDataTableReadOnly(tbl)
        Next
    End Sub

    Public Shared Sub MakeDataTableReadOnly(ByVal tbl As DataTable)
        'Loops though all DataTables in this data set and ensures that all columns are  read only if the value is not an evaluatal
        'feild
        '   WHY???
        ' although this does not block Insert/Update/Delete with ADO.NET DataTables it does tell the control to switch to a
        'readonly display which is very important as it looks far nicer and, no edit box to confuse people!
        '
        CCCCheck.CheckNotNothing(tbl, "tbl")
        For Each col As DataColumn In tbl.Columns
            'Don't test expression columns for null as it errors
            If Len(col.Expression) = 0 Then
                col.ReadOnly = True
            End If
        Next
    End Sub

    Public Shared Sub MakeDataSetEditable(ByVal dst As DataSet)
        'Just cycle through calling the MakeDataTableEditable for the individual tables
        'The main reason for having this helper function is for when dealing with CCCDataView data
        'we can intercept and do different things with the CCCDataViewData (CustomDataView rather than a dataset)

        CCCCheck.CheckNotNothing(dst, "DataSet")
        ' For a read-only CCCDataSourceDataSet this only warns, and the tables are still made
        ' editable below.
        Dim ds As CCCDataSourceDataSet = TryCast(dst, CCCDataSourceDataSet)
        If ds IsNot Nothing AndAlso IsDataSetEditable(ds) = False Then
            'All CCCDataSourceDataSets should no longer be editable!
            'You should call table.InferMissingMetaData or DataSourceDataSet.Copy
            'first as to ensure the datasource is an editable copy rather than the
            'normal read only shared data source
            CCCCheck.DeveloperWarning("CCCDataSourceDataSet no longer supports being made editable, you should call table.InferMissingMetaData or DataSourceDataSet.Copy first to ensure the data source is an editable copy rather than the normal read-only shared data source")
        End If
        For Each tbl As DataTable In dst.Tables
            MakeDataTableEditable(tbl)
        Next
    End Sub

    ''' <summary>
    ''' An empty dataset, or one without columns, counts as editable.
    ''' </summary>
    Public Shared Function IsDataSetEditable(ByVal dst As DataSet) As Boolean
        'True if all data columns in tables are read/write
        Dim READ_WRITE As Boolean = True
        For Each tbl As DataTable In dst.Tables
            For Each col As DataColumn In tbl.Columns
                READ_WRITE = READ_WRITE AndAlso col.ReadOnly = False
            Next
        Next
        Return READ_WRITE
    End Function

    Public Shared Sub MakeDataTableEditable(ByVal tbl As DataTable)
        'Loops though all DataTables in this data set and ensures that all columns are not read only
        '   WHY???
        ' This will stop us from shooting the using in the foot by making a change and DIDN't realise that it was going to be read only!
        '(Because we make everything read only!)
        '
        CCCCheck.CheckNotNothing(tbl, "tbl")
        For Each col As DataColumn In tbl.Columns
            Try
                ' ADO.NET refuses to change ReadOnly on an expression column, so expression
                ' columns are skipped.
                If Len(col.Expression) = 0 Then
                    col.ReadOnly = False
                End If
            Catch ex As Exception
                Throw New CCCTechnicalException("Cannot set column '" & col.Caption & "' in table '" & tbl.TableName & "' to be ReadOnly", ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' These writers are created once when the class is first used and are shared by every caller.
    ''' </summary>
    Private Shared m_strWriter As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)()
    Private Shared m_strADONETWriter As DataAccess.CCCSQLLanguageWriter = DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET
    Public Shared Function GetRowSQLWhereClause(ByVal row As CCCDataRow) As String
        'This function returns a S?QL Where clause that represents the current PK for this table
        'Normally of the form MainID = 12 AND Created on >= '1-Jan-2010' 
        '
        'This will return IsNull(xxx) statement for any null values and Cast() operators where required
        'Therefore it should be usable for any data providers
        '
        'The form should then be called much like:
        '   Customer.FindRowMatchingKeys selects etc....
        '       "select * from " & tbl.TableName & " WHERE " & GetRowSQLWhereClause(row)
        Return GetRowSQLWhereClause(row, m_strWriter)
    End Function

    Public Shared Function GetRowADONETWhereClause(ByVal row As CCCDataRow) As String
        'This function returns a S?QL Where clause that represents the current PK for this table
        'Normally of the form MainID = 12 AND Created on >= '1-Jan-2010' 
        '
        'This will return IsNull(xxx) statement for any null values and Cast() operators where required
        'Therefore it should be usable for any data providers
        Return GetRowSQLWhereClause(row, m_strADONETWriter)
    End Function

    ''' <summary>
    ''' Key columns are ANDed in PrimaryKey order. Every key column is expected to be a
    ''' CCCDataColumn, because its DataSourceColumnInfo is read without a Nothing check. A table
    ''' without a key gives "".
    ''' </summary>
    Public Shared Function GetRowSQLWhereClause(ByVal row As CCCDataRow, ByVal SQLWriter As DataAccess.CCCSQLLanguageWriter) As String
        'This function returns a S?QL Where clause that represents the current PK for this table
        'Normally of the form MainID = 12 AND Created on >= '1-Jan-2010' 
        '
        'This will return IsNull(xxx) statement for any null values and Cast() operators where required
        'Therefore it should be usable for any data providers
        CCCCheck.CheckNotNothing(row, "row")
        Dim tbl As CCCDataTable = row.Table
        Dim sb As New Text.StringBuilder
        For Each col As DataColumn In tbl.PrimaryKey
            If sb.Length > 0 Then
                sb.Append(" AND ")
            End If
            Dim column As CCCDataColumn = TryCast(col, CCCDataColumn)
            'Knock up a string of the required where clause component as we need to protect for nulls etc
            Dim value As String = CCCDataTypeConverter.Convert(Of String)(row.GetItemData(col))
            sb.Append(SQLWriter.GetWhereClause(col.ColumnName, col.DataType, column.DataSourceColumnInfo, FilterOperator.OperatorEquals, value, ColumnType.HardCodedValue, Nothing))
        Next
        Return sb.ToString
    End Function

    Public Shared Sub TurnOffAllFKConstraints(ByVal dst As DataSet)
        ' Constraints are switched off before the rules are relaxed, so partially loaded data is
        ' not checked. Rule.None also stops cascades while loading.
        dst.EnforceConstraints = False
        'Looop on all tables and set all FK constraints to off so that we can load the data in any order
        For Each tbl As DataTable In dst.Tables
            For Each constraint In tbl.Constraints
                Dim FKConstraint As ForeignKeyConstraint = TryCast(constraint, System.Data.ForeignKeyConstraint)
                If FKConstraint IsNot Nothing Then
                    FKConstraint.UpdateRule = Rule.None
                    FKConstraint.AcceptRejectRule = AcceptRejectRule.None
                    FKConstraint.DeleteRule = Rule.None
                End If
            Next
        Next
    End Sub

    Public Shared Sub TurnOnAllFKConstraints(ByVal dst As DataSet)
        'Looop on all tables and set all FK constraints to off so that we can load the data in any order
        For Each tbl As DataTable In dst.Tables
            For Each constraint In tbl.Constraints
                Dim FKConstraint As ForeignKeyConstraint = TryCast(constraint, System.Data.ForeignKeyConstraint)
                If FKConstraint IsNot Nothing Then
                    ' The rules are set to Cascade, not back to whatever they were before
                    ' TurnOffAllFKConstraints.
                    FKConstraint.UpdateRule = Rule.Cascade
                    FKConstraint.AcceptRejectRule = AcceptRejectRule.None
                    FKConstraint.DeleteRule = Rule.Cascade
                End If
            Next
        Next
        ' ADO.NET now checks every constraint and throws a ConstraintException if any data breaks
        ' one.
        dst.EnforceConstraints = True
    End Sub

    Public Shared Sub RemoveUnchangedData(ByVal dst As DataSet)
        'Loops on all tables in the dataset and removes the unchanged rows
        For Each tbl As DataTable In dst.Tables
            ' The loop runs backwards so that RemoveAt does not shift rows not yet visited.
            For i = tbl.Rows.Count - 1 To 0 Step -1
                If tbl.Rows(i).RowState = DataRowState.Unchanged Then
                    ' RemoveAt drops the row without marking it Deleted, so no delete is sent for
                    ' it.
                    tbl.Rows.RemoveAt(i)
                End If
            Next
        Next
    End Sub

    Public Shared Sub ClearDataSetErrors(ByVal dst As DataSet)
        'Loop on all tables and rows and call ClearErrors
        For Each tbl As DataTable In dst.Tables
            For Each row As DataRow In tbl.Rows
                row.ClearErrors()
            Next
        Next
    End Sub

    ''' <summary>
    ''' This returns False for Nothing arguments, Deleted rows and Detached rows. Added rows count
    ''' as changed unless the value is null. Other rows compare the Default version with the
    ''' Original.
    ''' </summary>
    Public Shared Function HasColumnValueChanged(ByVal Row As DataRow, ByVal col As DataColumn) As Boolean
        'HasVersion tests that records deleted, new rows have no items in the default, deleted rows have no values in the default/current
        'if it has got a value in both the Original and the DataRowVersion.Default then it has changed?
        '
        'Just test for nulls first
        If Row Is Nothing OrElse col Is Nothing Then Return False
        col = EnsureColumnIsFromTable(Row.Table, col)
        'Now check the value is different
        If Row.RowState = DataRowState.Deleted Then
            Return False
        ElseIf Row.RowState = DataRowState.Added Then
            If Row.HasVersion(DataRowVersion.Default) AndAlso Row.IsNull(col, DataRowVersion.Default) Then
                Return False
            Else
                Return True
            End If
        Else
            'In any other state test the value in the Default version against the original
            If Row.HasVersion(DataRowVersion.Default) AndAlso Row.HasVersion(DataRowVersion.Original) Then
                ' Differing null states are caught first, so a DBNull never reaches Object.Equals
                ' against a real value.
                If Row.IsNull(col, DataRowVersion.Default) <> Row.IsNull(col, DataRowVersion.Original) Then
                    Return True
                ElseIf Row.HasVersion(DataRowVersion.Default) AndAlso Row.HasVersion(DataRowVersion.Original) AndAlso Object.Equals(Row(col, DataRowVersion.Default), Row(col, DataRowVersion.Original)) = False Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' The caption comes from the report column info, then the data source column info, then the
    ''' column's Caption, and finally its name.
    ''' </summary>
    Public Shared Function GetCaptionForColumn(ByVal column As DataColumn) As String
        Dim cccCol As CCCDataColumn = TryCast(column, CCCDataColumn)
        Dim caption As String = Nothing
        If cccCol IsNot Nothing AndAlso cccCol.ReportColumnInfo IsNot Nothing Then
            caption = cccCol.ReportColumnInfo.Caption
        End If
        If Len(caption) = 0 AndAlso cccCol IsNot Nothing AndAlso cccCol.DataSourceColumnInfo IsNot Nothing Then
            caption = cccCol.DataSourceColumnInfo.Caption
        End If
        If Len(caption) = 0 Then
            caption = column.Caption
        End If
        If Len(caption) = 0 Then
            caption = column.ColumnName
        End If
        Return caption
    End Function

    ''' <summary>
    ''' The alternative caption falls back to the data source caption, then the column's Caption,
    ''' then its name.
    ''' </summary>
    Public Shared Function GetAlternativeCaptionForColumn(ByVal column As DataColumn) As String
        Dim cccCol As CCCDataColumn = TryCast(column, CCCDataColumn)
        Dim caption As String = Nothing
        If cccCol IsNot Nothing AndAlso cccCol.DataSourceColumnInfo IsNot Nothing Then
            caption = cccCol.DataSourceColumnInfo.AlternativeCaption
            If Len(caption) = 0 Then
                caption = cccCol.DataSourceColumnInfo.Caption
            End If
        End If
        If Len(caption) = 0 Then
            caption = column.Caption
        End If
        If Len(caption) = 0 Then
            caption = column.ColumnName
        End If
        Return caption
    End Function

    Public Shared Function FindDataRow(Of T As DataRow)(ByVal RowObject As Object) As T
        Return TryCast(FindDataRow(RowObject), T)
    End Function

    ''' <summary>
    ''' A DataRowView is unwrapped to its row. Any other type gives Nothing.
    ''' </summary>
    Public Shared Function FindDataRow(ByVal RowObject As Object) As DataRow
        'RETURN DataTable THAT HAS A ROW
        If RowObject Is Nothing Then
            Return Nothing
        Else
            Dim DRV As DataRowView = TryCast(RowObject, DataRowView)
            If DRV IsNot Nothing Then
                Return DRV.Row
            Else
                Return TryCast(RowObject, DataRow)
            End If
        End If
    End Function

    ''' <summary>
    ''' A DataView is unwrapped to its table. Any other type gives Nothing.
    ''' </summary>
    Public Shared Function FindDataTable(ByVal TableObject As Object) As DataTable
        'RETURN DataTable THAT HAS A ROW
        If TableObject Is Nothing Then
            Return Nothing
        Else
            Dim DV As DataView = TryCast(TableObject, DataView)
            If DV IsNot Nothing Then
                Return DV.Table
            Else
                Return TryCast(TableObject, DataTable)
            End If
        End If
    End Function

    Public Shared Function GetRowDataAsXML(ByVal Row As CCCDataRow) As String
        'Make row into a DataTable with the same schema
        Dim tbl As DataTable = MakeDataRowIntoSingleRowDataTable(Row)
        Dim sw As New IO.StringWriter
        ' IgnoreSchema writes the row values only, without the table schema.
        tbl.WriteXml(sw, XmlWriteMode.IgnoreSchema)
        sw.Flush()
        Return sw.ToString

    End Function

    Public Shared Sub LoadXMLIntoDataTable(ByVal XMLData As String, ByVal Table As CCCDataTable)
        'Just use XML reader to read the data into the table
        Dim sr As New IO.StringReader(XMLData)
        Dim settings As New Xml.XmlReaderSettings
        settings.DtdProcessing = Xml.DtdProcessing.Prohibit
        ' Prohibit makes the reader throw on any DOCTYPE, and a Nothing resolver stops external
        ' resources from being fetched.
        settings.XmlResolver = Nothing
        Using xr As Xml.XmlReader = Xml.XmlReader.Create(sr, settings)
            Table.ReadXml(xr)
        End Using
        ' The loaded rows become Unchanged.
        Table.AcceptChanges()
    End Sub

    Public Shared Function GetValueFromRowOrView(Of T)(ByVal Column As CCCDataColumn, ByVal Row As DataRow, ByVal View As CCCDataViewDataSet) As T
        Return GetValueFromRowOrView(Of T)(Column.ColumnName, Row, View)
    End Function

    ''' <summary>
    ''' Each value is looked up in the row first and in the view's filter only when the row gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetValueFromRowOrView(Of T)(ByVal ColumnName As String, ByVal Row As DataRow, ByVal View As CCCDataViewDataSet) As T
        Dim Item As T = Nothing
        'To relink this I will have to search in the row, as this one may not have any data in it
        Item = GetValueFromRow(Of T)(ColumnName, Row)
        ' For a non-nullable value type T this test is always False, so the view is never
        ' consulted and a missing row value comes back as the type's default.
        If Item Is Nothing Then
            'We may consider reverting to searching in the view, but we cannot find the data in the rows
            'We might do this if no rows not passed and we need to use the view as the item
            Item = GetValueFromView(Of T)(ColumnName, View)
        End If
        Return Item
    End Function

    ''' <summary>
    ''' The value comes from the view's filter on that column, using its Expression2. With no view
    ''' or no such filter, the default of T is returned.
    ''' </summary>
    Public Shared Function GetValueFromView(Of T)(ByVal ColumnName As String, ByVal View As CCCDataViewDataSet) As T
        Dim Item As T = Nothing
        If View IsNot Nothing Then
            Dim Filter As FENSALIX_DataView_FilterExpressionRow = View.Filters.GetColumnFilter(ColumnName, False)
            If Filter IsNot Nothing Then
                Item = CCCDataTypeConverter.Convert(Of T)(Filter.Expression2)
            End If
        End If
        Return Item
    End Function

    ''' <summary>
    ''' FindColumn may add the column. A column that cannot be found gives the default of T.
    ''' </summary>
    Public Shared Function GetValueFromRow(Of T)(ByVal ColumnName As String, ByVal Row As DataRow) As T
        Dim Item As T = Nothing
        If Row IsNot Nothing Then
            Dim ColToSearch As DataColumn = FindColumn(Row.Table, ColumnName)
            If ColToSearch IsNot Nothing Then
                Item = CCCDataTypeConverter.Convert(Of T)(GetRowItemData(Row, ColToSearch))
            End If
        End If
        Return Item
    End Function

    Public Shared Function MakeDataRowIntoSingleRowDataTable(ByVal Row As DataRow) As DataTable
        'Make row into a DataTable with the same schema
        Dim tbl As DataTable = Row.Table
        ' A table holding exactly one row is returned as it is. Any other count clones the schema
        ' into a new table, which therefore must be a CCCDataTable.
        If tbl.Rows.Count <> 1 Then
            Dim newtbl As CCCDataTable = tbl.Clone
            'Clean so only a single record!
            LoadDataRow(newtbl, Row, False)
            tbl = newtbl
        End If
        Return tbl
    End Function

    ''' <summary>
    ''' Required columns that are null are filled from a fresh row created with minimum defaults.
    ''' Deleted rows are skipped, and the row is expected to belong to a CCCDataTable.
    ''' </summary>
    Public Shared Sub FixMissingDefaultValues(ByVal row As DataRow, Optional ByVal tempnewrow As CCCDataRow = Nothing)
        Dim tbl As CCCDataTable = TryCast(row.Table, CCCDataTable)
        If tempnewrow Is Nothing AndAlso tbl IsNot Nothing Then
            tempnewrow = tbl.NewRowWithMinimumDefaults
        End If
        If row.RowState <> DataRowState.Deleted Then
            'Loop on all columns and set any required value column to a DEFAULT value
            For Each col As DataColumn In tbl.Columns
                If CCCDataColumn.GetIsColumnRequired(col) Then
                    'If this is a required value column then
                    If row.IsNull(col) Then
                        'Set null values only
                        SetRowItemData(row, col, tempnewrow.GetItemData(col, False))
                    End If
                End If
            Next
        End If
    End Sub

    Public Shared Sub FixMissingDefaultValues(ByVal tbl As CCCDataTable)
        'Loop thought the table and for each row call the fix method for missing values
        Dim tempnewrow As CCCDataRow = tbl.NewRowWithMinimumDefaults
        For Each row As DataRow In tbl.Rows
            FixMissingDefaultValues(row, tempnewrow)
        Next
    End Sub

    ''' <summary>
    ''' Tables that are not CCCDataTables are skipped.
    ''' </summary>
    Public Shared Sub FixMissingDefaultValues(ByVal dst As CCCDataSet)
        'Loop thought the table and for each row call the fix method for missing values
        For Each tbl As DataTable In dst.Tables
            Dim cccTable As CCCDataTable = TryCast(tbl, CCCDataTable)
            If cccTable IsNot Nothing Then
                FixMissingDefaultValues(cccTable)
            End If
        Next
    End Sub

End Class
