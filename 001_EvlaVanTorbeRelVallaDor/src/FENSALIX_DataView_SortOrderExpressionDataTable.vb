''' <summary>
''' Holds the sort-order expressions of a data view, each row naming a source column, a direction,
''' an ExpressionOrder number and an IsUserEditable flag. Rows are created through the NewRow
''' overloads, which stamp each row with the next number from a lazily seeded counter;
''' SetColumnSortOrder, the bulk setters and ImportSortOrderRows build on them. SelectOrdered
''' defines the effective sort: user-editable rows first, then by ExpressionOrder, and lookups such
''' as GetSortOrderForColumn and RecalculateExpressionOrder follow that order. Validation checks
''' that each column is available and, unless the filter is ADO.NET, rejects report expression
''' columns.
''' </summary>
Public Class FENSALIX_DataView_SortOrderExpressionDataTable
	Inherits baseFENSALIX_DataView_SortOrderExpressionDataTable


	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
	End Sub

	''' <summary>
	''' Zero means the counter has not been seeded yet. Only SetNextExpressionOrder writes it, so
	''' RecalculateExpressionOrder and row removals do not move it.
	''' </summary>
	Private m_intNextExpressionOrder As Int16 = 0

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public ReadOnly Property DataSet() As FENSALIXDataViewDataSet
		Get
			' Returns Nothing when the table belongs to a data set of another type, such as a
			' report data set.
			Return (TryCast(MyBase.DataSet, FENSALIXDataViewDataSet))
		End Get
	End Property

	Public ReadOnly Property DataSetAvailableColumns() As CCCbaseAvailableColumnsDataSet
		Get
			Return (TryCast(MyBase.DataSet, CCCbaseAvailableColumnsDataSet))
		End Get
	End Property

	Public ReadOnly Property DataViewTable() As FENSALIX_DataViewDataTable
		Get

			Dim MyReturn As FENSALIX_DataViewDataTable = Nothing

			' The result is Nothing if there is no data set, no table with this name, or a table
			' of another type.
			If (Not MyBase.DataSet Is Nothing) Then
				If (MyBase.DataSet.Tables.Contains("FENSALIX_DataView")) Then
					MyReturn = TryCast(MyBase.DataSet.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
				End If
			End If

			Return MyReturn

		End Get
	End Property

	Protected Function GetAvailableColumnList() As ICCCAvailableColumnList

		If Not DataSet Is Nothing Then
			Return DataSet.GetAvailableColumnList
		Else
			Return Nothing
		End If

	End Function

	Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DataView_SortOrderExpressionRow)

		MyBase.CustomDefaultValues(Row)

		' With no data view data set attached, new rows default to not user-editable.
		Row.IsUserEditable = Me.DataSet IsNot Nothing AndAlso Me.DataSet.IsUserEditableDefaultValue

	End Sub

	Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DataView_SortOrderExpressionRow)

		FENSALIXDataViewDataSet.ValidateColumnIsAvailable(Row.DataSourceColumnName, Row.DataViewID.GetValueOrDefault, "Sort Order Column", Me.DataSet, Row.BrokenRules, EnforcementLevel.StrictEnforcement)

		'Lets make sure this column shouldn't really be an expression column
		If Row.BrokenRules.IsAllValid Then
			Dim ThisReportDataSet As FENSALIXReportDataSet = Nothing
			If Row.Table.DataSet IsNot Nothing Then
				ThisReportDataSet = Row.Table.DataSet.GetReportDefinition
			End If
			Dim ReportDefinitionColumn As FENSALIX_Report_ColumnRow = Nothing
			If ThisReportDataSet IsNot Nothing AndAlso Row IsNot Nothing Then
				' The report column is matched by its caption against the row's source column
				' name.
				ReportDefinitionColumn = ThisReportDataSet.Columns.FindByCaption(Row.DataSourceColumnName)
			End If
			If Me.DataSet IsNot Nothing AndAlso Not Me.DataSet.FilterIsADONET Then
				' A rejection is recorded as a broken rule on the row; nothing is thrown.
				If ReportDefinitionColumn IsNot Nothing AndAlso ReportDefinitionColumn.ColumnExpressionType.GetValueOrDefault = ColumnType.ExpressionColumn Then
					Row.BrokenRules.Add("Sorting on this ADO.NET Expression column is not allowed (Column:" & ReportDefinitionColumn.Caption & ")")
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Values are copied by column name, and only for columns that also exist in this table. The
	''' key is then set, and a fresh ExpressionOrder replaces the copied one, so the source row's
	''' order is not kept.
	''' </summary>
	Public Overloads Function NewRow(ByVal rowToCopyFrom As FENSALIX_DataView_SortOrderExpressionRow, ByVal GenerateNewPKValues As Boolean) As FENSALIX_DataView_SortOrderExpressionRow

		FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")

		Dim returnValue As FENSALIX_DataView_SortOrderExpressionRow = Me.NewRowWithoutDefaults

		Dim i As FENSALIXDataColumn
		For Each i In rowToCopyFrom.Table.GetCCCColumns(False)
			Dim column As FENSALIXDataColumn = Me.FindColumn(i.ColumnName, True)
			If column IsNot Nothing Then
				returnValue(column) = rowToCopyFrom(i)
			End If
		Next

		With returnValue
			If GenerateNewPKValues Then
				.DataViewSortOrderExpressionID = System.Guid.NewGuid
			Else
				.DataViewSortOrderExpressionID = rowToCopyFrom.DataViewSortOrderExpressionID
			End If

			SetNextExpressionOrder(returnValue)
		End With

		If Not Me.DataViewTable Is Nothing Then
			' The copied DataViewID is passed through GetDataViewIDForChildRow, so the new row can
			' be re-pointed at this data set's view.
			returnValue.DataViewID = DataViewTable.GetDataViewIDForChildRow(returnValue.DataViewID)
		End If

		Return returnValue

	End Function

	''' <summary>
	''' Because SelectOrdered is used, a user-editable row for the column wins over a non-editable
	''' one. Names are compared case-insensitively.
	''' </summary>
	Public Function GetSortOrderForColumn(ByVal ColumnName As String) As SortDirection?

		'look for the first instance of a sort order with the given column
		For Each i In SelectOrdered()
			If String.Equals(i.DataSourceColumnName, ColumnName, StringComparison.OrdinalIgnoreCase) Then Return i.SortDirection
		Next

		'no sort order element exists
		Return Nothing
	End Function

	''' <summary>
	''' The row is built but not added to the table; callers such as SetColumnSortOrder insert it
	''' themselves.
	''' </summary>
	Public Overloads Function NewRow(ByVal Direction As SortDirection, ByVal DataSourceColumnName As String) As FENSALIX_DataView_SortOrderExpressionRow

		Dim row As FENSALIX_DataView_SortOrderExpressionRow = Me.NewRowWithMinimumDefaults

		row.DataViewSortOrderExpressionID = System.Guid.NewGuid
		row.SortDirection = Direction
		row.DataSourceColumnName = DataSourceColumnName

		SetNextExpressionOrder(row)

		If Not Me.DataViewTable Is Nothing Then
			' If there is no main data view row, DataViewID keeps whatever
			' NewRowWithMinimumDefaults gave it.
			If Not DataViewTable.GetMainDataViewRow Is Nothing Then
				row.DataViewID = DataViewTable.GetMainDataViewRow.DataViewID
			End If
		End If

		Return row

	End Function

	''' <summary>
	''' Seeds the counter on first use from the table's highest ExpressionOrder, then hands out
	''' consecutive numbers. Example: rows ordered 2 and 5, counter 0: the seed is 6, this row gets
	''' 6 and the counter moves to 7. An empty table, or one with no orders set, starts at 1.
	''' </summary>
	Public Sub SetNextExpressionOrder(ByVal row As FENSALIX_DataView_SortOrderExpressionRow)

		If Me.m_intNextExpressionOrder = 0 Then
			If Me.Count = 0 Then
				Me.m_intNextExpressionOrder = 1
			Else
				Dim maxVal As Int16? = Me.FindMaxExpressionOrder
				If Not maxVal.HasValue Then
					Me.m_intNextExpressionOrder = 1
				Else
					Me.m_intNextExpressionOrder = maxVal.Value + 1S
				End If
			End If
		End If

		row.ExpressionOrder = Me.m_intNextExpressionOrder
		Me.m_intNextExpressionOrder += 1S

	End Sub

	''' <summary>
	''' Rows with no ExpressionOrder are skipped; Nothing is returned when no row has one. Example:
	''' orders {none, 3, 1} give 3.
	''' </summary>
	Public ReadOnly Property FindMaxExpressionOrder() As Int16?
		Get

			Dim result = New Int16?
			For Each i In Me
				If i.ExpressionOrder.HasValue Then
					If Not result.HasValue OrElse i.ExpressionOrder.Value > result.Value Then
						result = i.ExpressionOrder
					End If
				End If
			Next

			Return result

		End Get
	End Property

	Public Sub SetColumnSortOrder(ByVal sortOrder As SortDirection, ByVal column As DataColumn, ByVal IsUserEditable As Boolean)

		FENSALIXCheck.CheckNotNothing(column, "column")
		SetColumnSortOrder(sortOrder, column.ColumnName, IsUserEditable)

	End Sub

	Public Sub SetColumnSortOrder(ByVal sortOrder As SortDirection, ByVal column As DataColumn)

		FENSALIXCheck.CheckNotNothing(column, "column")
		SetColumnSortOrder(sortOrder, column.ColumnName)

	End Sub

	Public Sub SetColumnSortOrder(ByVal sortOrder As SortDirection, ByVal columnName As String)

		SetColumnSortOrder(sortOrder, columnName, False)

	End Sub

	''' <summary>
	''' Any first existing row for the column is deleted before the replacement is made. The new row
	''' is physically inserted at position 0, but it receives the next, highest ExpressionOrder, so
	''' its rank in SelectOrdered is set by that number and not by its position.
	''' </summary>
	Public Sub SetColumnSortOrder(ByVal sortOrder As SortDirection, ByVal columnName As String, ByVal IsUserEditable As Boolean)

		FENSALIXCheck.CheckNotBlank(columnName, "columnName")
		Dim existing As FENSALIX_DataView_SortOrderExpressionRow = Me.Where(Function(Expression) Expression.DataSourceColumnName = columnName).FirstOrDefault
		If existing IsNot Nothing Then
			existing.Delete()
		End If

		Dim newRow As FENSALIX_DataView_SortOrderExpressionRow = Me.NewRow(sortOrder, columnName)
		newRow.IsUserEditable = IsUserEditable
		Me.Rows.InsertAt(newRow, 0)

	End Sub

	Public Sub SetColumnsSortOrder(ByVal sortOrder As SortDirection, ByVal ParamArray Columns As DataColumn())

		FENSALIXCheck.CheckNotNothing(Columns, "Columns")
		For Each i In Columns
			SetColumnSortOrder(sortOrder, i, False)
		Next

	End Sub

	''' <summary>
	''' Each visible column is set in turn, so later columns receive higher ExpressionOrder numbers.
	''' </summary>
	Public Sub SetColumnsSortOrderUsingAllVisibleColumns()

		Dim DV As FENSALIXDataViewDataSet = Me.DataSet
		If DV IsNot Nothing Then
			For Each i In DV.Columns.SelectVisibleColumns
				SetColumnSortOrder(SortDirection.Ascending, i.DataViewColumnName)
			Next
		End If

	End Sub

	Public Sub EnsureBasicSortOrderIsAdded()

		' Defaults are added only when the table yields no rows, and then each description column
		' is added in ascending order.
		If Me.Select.Count = 0 Then
			' Defaults are added only when the available column list is a
			' FENSALIXDataSourceDataSet. Otherwise the table stays empty.
			Dim avail = TryCast(GetAvailableColumnList(), FENSALIXDataSourceDataSet)
			If avail IsNot Nothing Then
				For Each i In avail.Columns.GetDescriptionColumns
					SetColumnSortOrder(SortDirection.Ascending, i.DataSourceColumnName)
				Next
			End If
		End If

	End Sub

	''' <summary>
	''' Sorting IsUserEditable descending puts True before False. Example: (False,1), (True,3),
	''' (True,2) come out as (True,2), (True,3), (False,1).
	''' </summary>
	Public Function SelectOrdered() As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow)
		Return Me.OrderByDescending(Function(Expression) Expression.IsUserEditable).ThenBy(Function(Expression) Expression.ExpressionOrder)
	End Function

	Public Function SelectOrdered(ByVal DataViewID As Guid) As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow)
		Return Me.Where(Function(Expression) Expression.DataViewID = DataViewID).OrderByDescending(Function(Expression) Expression.IsUserEditable).ThenBy(Function(Expression) Expression.ExpressionOrder)
	End Function

	Public Function SelectOrdered(DataViewRow As FENSALIX_DataViewRow) As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow)
		FENSALIXCheck.CheckNotNothing(DataViewRow, "DataViewRow")
		Return SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault)
	End Function

	<Obsolete("Please don't use the filter overload it's very slow")>
	Public Function SelectOrdered(ByVal filter As String) As FENSALIX_DataView_SortOrderExpressionRow()

		' The sort string repeats the ordering of the other SelectOrdered overloads, expressed as
		' DataTable.Select syntax.
		Return Me.Select(filter, IsUserEditableColumn.ColumnName & " DESC, " & ExpressionOrderColumn.ColumnName)

	End Function

	Public Function SelectOrderedUserEditable() As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow)
		Return Me.Where(Function(Expression) Expression.IsUserEditable).OrderBy(Function(Expression) Expression.ExpressionOrder)
	End Function

	Public Function FindSortOrderRow(ByVal row As FENSALIX_DataView_ColumnRow) As FENSALIX_DataView_SortOrderExpressionRow
		' The row is matched on the column row's DataViewColumnName against DataSourceColumnName.
		Return Me.Select.Where(Function(r) r.DataSourceColumnName = row.DataViewColumnName).FirstOrDefault
	End Function

	''' <summary>
	''' Renumbers from 1 in SelectOrdered order, so user-editable rows take the lowest numbers.
	''' Example: (True,4), (True,9), (False,2) become 1, 2, 3.
	''' </summary>
	Public Sub RecalculateExpressionOrder()

		Dim expressionOrder As Int16 = 1

		For Each i In Me.SelectOrdered
			i.ExpressionOrder = expressionOrder
			expressionOrder += 1S
		Next

	End Sub

	Public Sub RemoveAllUserExpressions()

		Me.RemoveRows(SelectOrderedUserEditable())

	End Sub

	Public Sub DeleteAllUserExpressions()

		Me.DeleteRows(SelectOrderedUserEditable())

	End Sub

	Public Sub RemoveAllNonUserExpressions()
		Dim rows = (From expression In Me Where expression.IsUserEditable = False)
		Me.RemoveRows(rows)
	End Sub

	''' <summary>
	''' BeginLoadData suspends notifications, index maintenance and constraints until EndLoadData.
	''' Each imported row gets a new ExpressionOrder from the counter. A supplied DataViewID
	''' overrides the one NewRow derived.
	''' </summary>
	Public Sub ImportSortOrderRows(ByVal rows As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow), ByVal GenerateNewPKValues As Boolean, ByVal DataViewID As Nullable(Of Guid))

		Me.BeginLoadData()

		If Not rows Is Nothing Then
			For Each i In rows
				Dim newRow As FENSALIX_DataView_SortOrderExpressionRow = Me.NewRow(i, GenerateNewPKValues)
				If DataViewID.HasValue Then
					newRow.DataViewID = DataViewID.Value
				End If
				Me.AddRow(newRow)
			Next
		End If

		Me.EndLoadData()

	End Sub

	Public Sub ImportSortOrderRows(ByVal rows As IEnumerable(Of FENSALIX_DataView_SortOrderExpressionRow))
		' Defaults to new keys and keeps the DataViewID that NewRow derives.
		ImportSortOrderRows(rows, True, Nothing)
	End Sub

	Public Sub FillInSortOrderCaptions()

		If Me.DataSet IsNot Nothing Then

			For Each i In Me.Select()
				Dim Caption As String
				Dim originalState As DataRowState = i.RowState

				' A data view column's caption is preferred; otherwise the data set supplies a
				' caption for the name.
				Dim FENSALIXColumn As FENSALIX_DataView_ColumnRow = Me.DataSet.Columns.FindByDataViewColumnName(i.DataSourceColumnName)
				If Not FENSALIXColumn Is Nothing Then
					Caption = FENSALIXColumn.Caption
				Else
					Caption = Me.DataSet.GetColumnCaption(i.DataSourceColumnName)
				End If
				i.Caption = Caption

				' Setting Caption would mark a loaded row Modified, so Unchanged rows are accepted
				' again. Rows that were Added or Modified keep their state.
				If originalState = DataRowState.Unchanged Then
					'added because fix to allow import to import rows even though the
					'parent row does not exist instead of throwing the parent row doesn't exist error
					i.AcceptChanges()
				End If

			Next

		End If

	End Sub


	Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_DataView_SortOrderExpressionRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup

		Dim returnValue As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

		' The direction column gets a fixed two-entry lookup whose keys are the direction names as
		' strings, replacing whatever the base produced.
		If Column Is SortDirectionColumn Then
			Dim thisDictionary As New Dictionary(Of Object, String)
			thisDictionary.Add("Ascending", "Ascending")
			thisDictionary.Add("Descending", "Descending")
			returnValue = FENSALIXLookupFactory.GetSimpleLookup("SortOrder", "Description", thisDictionary)
		End If

		Return returnValue

	End Function

	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
	End Sub

	Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
		Return Nothing
	End Function

	Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As DataViewRowState) As Integer
		' In a report data set this table counts no pending changes.
		If TypeOf MyBase.DataSet Is FENSALIXReportDataSet Then
			Return 0
		Else
			Return MyBase.GetRowCountForDataTableChanges(recordStates)
		End If
	End Function

	Private _doNotAddSortOrder As Boolean
	Public Property DoNotAddSortOrder As Boolean
		Get
			Return _doNotAddSortOrder
		End Get
		Set(value As Boolean)
			_doNotAddSortOrder = value
		End Set
	End Property

End Class
