' Manages links between data sources, where each link joins a parent and a child data source on
' comma-separated key field lists. When a row's parent ID changes, the parent keys are filled from
' the parent's primary key columns. When the child ID or the parent keys change, the child keys
' are rebuilt from the parent keys that also exist in the child. Validation rejects a link from a
' data source to itself on the same fields, and key lists of unequal length. Lookups by link ID,
' link name or data source name go through GetPossibleLinks, which fills in missing link names
' using a data source list cached in m_DataSourceList and shared with the GetCalculated methods.
Imports System.Data
Imports FENSALIXStringLibrary = EvlaVan.TorbeRel.VallaDor.CCCStringLibrary

Partial Public Class FENSALIX_DataSource_LinkDataTable
	Inherits baseFENSALIX_DataSource_LinkDataTable

	''' <summary>
	''' Both constructors set AutoFillInDataSourceCaptionsWhenLoading to True. The protected
	''' overload's Boolean is never read; it only gives a different signature, so callers can build
	''' the table without the obsolete warning.
	''' </summary>
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
		Me.AutoFillInDataSourceCaptionsWhenLoading = True
	End Sub
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
		Me.AutoFillInDataSourceCaptionsWhenLoading = True
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public Overrides Sub CustomDefaultValues(Row As FENSALIX_DataSource_LinkRow)
		MyBase.CustomDefaultValues(Row)
		' New rows start with AllowJoinsBothWays set to False instead of Nothing.
		Row.AllowJoinsBothWays = New Boolean?(False)
	End Sub

	Private _IgnoreMetaData As Boolean
	''' <summary>
	''' When True, FindDataSourceDefinition returns the stored m_dstDataSourceDefinition without
	''' asking the base class, and SetLinkedColumnValuesFromDataSet returns an empty array, so no
	''' linked columns are filled.
	''' </summary>
	Public Property IgnoreMetaData() As Boolean
		Get
			Return _IgnoreMetaData
		End Get
		Set(value As Boolean)
			_IgnoreMetaData = value
		End Set
	End Property

	Public Overrides Function FindDataSourceDefinition() As FENSALIXDataSourceDataSet
		If IgnoreMetaData Then
			Return m_dstDataSourceDefinition
		Else
			Return MyBase.FindDataSourceDefinition()
		End If
	End Function
	Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_DataSource_LinkRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
		Dim ret = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
		' Only the two key-field columns get a custom lookup. ParentKeyFields lists the parent
		' data source's columns and ChildKeyFields lists the child's. Every other column keeps the
		' lookup the base class built.
		Select Case Column.ColumnName
			Case Me.ParentKeyFieldsColumn.ColumnName, Me.ChildKeyFieldsColumn.ColumnName
				Dim dt = TryCast(ret.DataTable, FENSALIX_DataSource_ColumnDataTable)
				' The view is reset only when the lookup's table is a data source column table and
				' a row was supplied.
				If dt IsNot Nothing AndAlso Row IsNot Nothing Then
					With Row
						Dim DataSourceID = .ParentDataSourceID.GetValueOrDefault
						If Column.ColumnName = Me.ChildKeyFieldsColumn.ColumnName Then
							DataSourceID = .ChildDataSourceID.GetValueOrDefault
						End If
						ResetDataViewForKeyFieldsLookup(ret.DataView, dt, DataSourceID)
					End With
				End If
		End Select
		Return ret
	End Function
	''' <summary>
	''' Clears the view's columns, filters and sorts first, so no earlier settings remain. It then
	''' shows the key columns, the column name and the primary key flag for the one data source. The
	''' descending sort on the Boolean flag puts primary key columns (True) ahead of the rest, and
	''' names are sorted within each group.
	''' </summary>
	Public Shared Sub ResetDataViewForKeyFieldsLookup(View As FENSALIXDataViewDataSet, data As FENSALIX_DataSource_ColumnDataTable, DatasourceID As Guid)
		View.Columns.Clear()
		View.Columns.AddPKColumns()
		View.Columns.EnsureColumnIsSelected(True, False, data.DataSourceColumnNameColumn)
		View.Columns.EnsureColumnIsSelected(True, False, data.IsPrimaryKeyColumn)
		View.Filters.Clear()
		View.Filters.SetColumnFilter(data.DataSourceIDColumn, DatasourceID)
		View.SortOrders.Clear()
		View.SortOrders.SetColumnSortOrder(SortDirection.Descending, data.IsPrimaryKeyColumn)
		View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, data.DataSourceColumnNameColumn)
	End Sub

	''' <summary>
	''' Changing the parent ID resets ParentKeyFields to the parent's primary key. Changing the
	''' child ID or the parent keys recomputes ChildKeyFields. For example, parent keys
	''' "CustomerID,Region" against a child that has only CustomerID gives "CustomerID".
	''' </summary>
	Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of FENSALIX_DataSource_LinkRow))
		If e.Column Is Me.ParentDataSourceIDColumn Then
			e.Row.ParentKeyFields = FindKeyFields(e.Row.ParentDataSourceID, Me.UserProps)
		ElseIf e.Column Is Me.ChildDataSourceIDColumn Then
			e.Row.ChildKeyFields = FindMatchingFields(e.Row.ChildDataSourceID, e.Row.ParentKeyFields, Me.UserProps)
		ElseIf e.Column Is Me.ParentKeyFieldsColumn Then
			e.Row.ChildKeyFields = FindMatchingFields(e.Row.ChildDataSourceID, e.Row.ParentKeyFields, Me.UserProps)
		End If
	End Sub

	''' <summary>
	''' Splits FieldList on commas, trims each name, and keeps only names the data source has,
	''' writing each one as that column's DataSourceColumnName. For example, "A, B, C" against a
	''' source with A and C gives "A,C". Returns Nothing, never an empty string, when the ID or list
	''' is missing, the data source isn't found, or nothing matches.
	''' </summary>
	Public Shared Function FindMatchingFields(DataSourceID As Guid?, FieldList As String, Optional UserProps As FENSALIXUserProps = Nothing) As String
		Dim ret As String = Nothing
		If DataSourceID.HasValue AndAlso Len(FieldList) > 0 Then
			Dim dsds = FENSALIXMetaData.FindDataSource(DataSourceID.Value, UserProps)
			If dsds IsNot Nothing Then
				Dim sb As New Text.StringBuilder
				Dim names() = FieldList.Split(","c)
				For Each FieldName As String In names
					FieldName = Trim(FieldName)
					Dim dr = dsds.Columns.FindByDataSourceColumnName(FieldName)
					If dr IsNot Nothing Then
						If sb.Length > 0 Then
							sb.Append(",")
						End If
						sb.Append(dr.DataSourceColumnName)
					End If
				Next
				If sb.Length > 0 Then
					ret = sb.ToString
				End If
			End If
		End If
		Return ret
	End Function

	''' <summary>
	''' Joins the primary key column names in the order GetPrimaryKeyColumns returns them. Returns
	''' Nothing when there is no ID, no data source, or no primary key column.
	''' </summary>
	Public Shared Function FindKeyFields(DataSourceID As Guid?, Optional UserProps As FENSALIXUserProps = Nothing) As String
		Dim ret As String = Nothing
		If DataSourceID.HasValue Then
			Dim dsds = FENSALIXMetaData.FindDataSource(DataSourceID.Value, UserProps)
			If dsds IsNot Nothing Then
				Dim sb As New Text.StringBuilder
				Dim PKCols = dsds.Columns.GetPrimaryKeyColumns
				For Each pk As FENSALIX_DataSource_ColumnRow In PKCols
					If sb.Length > 0 Then
						sb.Append(",")
					End If
					sb.Append(pk.DataSourceColumnName)
				Next
				If sb.Length > 0 Then
					ret = sb.ToString
				End If
			End If
		End If
		Return ret
	End Function

	Public Overrides Sub CustomValidateRow(Row As FENSALIX_DataSource_LinkRow)
		' Custom Validation Rules should be coded here.
		If Row.BrokenRules.IsAllValid Then
			' Comparing against a nullable parent ID gives Nothing when the parent ID is missing,
			' and "If Self" treats Nothing as False. Key lists are compared without regard to
			' case, so "ID" and "id" on the same source count as the same fields.
			Dim Self As Boolean? = Row.ChildDataSourceID.GetValueOrDefault = Row.ParentDataSourceID
			If Self Then
				If String.Equals(Row.ParentKeyFields, Row.ChildKeyFields, StringComparison.OrdinalIgnoreCase) Then
					Row.BrokenRules.Add("A data source linking to itself on the same field(s) is not supported.")
				End If
			End If
			' The count check needs both lists to be non-empty. For example, "A,B" against "A"
			' breaks this rule.
			If Len(Row.ParentKeyFields) > 0 AndAlso Len(Row.ChildKeyFields) > 0 Then
				Dim ParentArray = Row.GetParentKeyFields
				Dim ChildArray = Row.GetChildKeyFields
				If ParentArray.Length <> ChildArray.Length Then
					Row.BrokenRules.Add("The same number of fields must be specified in both the Parent and Child Key Fields")
				End If
			End If
		End If
	End Sub

	Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
		Return FENSALIX_DataSourceDataTable.GetDataSourceDataSourcesToInvalidateCache
	End Function

	Public Overridable Function FindByLinkName(LinkNameOrDataSourceLinkID As String) As FENSALIX_DataSource_LinkRow
		' An empty table returns Nothing without consulting the DataSet.
		If Me.Count = 0 Then Return Nothing
		Dim ret As FENSALIX_DataSource_LinkRow = Nothing
		Dim dsds = TryCast(Me.DataSet, FENSALIXDataSourceDataSet)
		If dsds IsNot Nothing Then
			' Only a table held by a FENSALIXDataSourceDataSet can find a link. Otherwise the
			' result is Nothing.
			ret = dsds.FindDataSourceLink(LinkNameOrDataSourceLinkID, True, False)
		End If
		Return ret
	End Function

	Public Overridable Function GetPossibleLinks(LinkNameOrDataSourceLinkID As String, Optional AlsoLookAtDataSourceName As Boolean = False) As List(Of FENSALIX_DataSource_LinkRow)
		Dim ret As New List(Of FENSALIX_DataSource_LinkRow)

		'Try the easy way - look for an ID first
		Dim DataSourceLinkID = FENSALIXDataTypeConverter.TryConvert(Of Guid?)(LinkNameOrDataSourceLinkID)
		' If the text parses as a GUID, only the first row with that DataSourceLinkID is returned,
		' and the name search is skipped.
		If DataSourceLinkID.HasValue Then
			Dim LinkRow = Me.Select.Where(Function(r) r.DataSourceLinkID.GetValueOrDefault = DataSourceLinkID.Value).FirstOrDefault
			If LinkRow IsNot Nothing Then
				ret.Add(LinkRow)
			End If
		End If
		If ret.Count = 0 Then
			For Each row In Me.Select
				' Blank link names are computed and stored on the row. The column's ReadOnly flag
				' is lifted only for this write.
				If Len(row.ChildDataSourceLinkName) = 0 Then
					' Force the row to calc and save this name now
					Dim ChildCalcName = GetCalculatedLinkName(row, True)
					' The state is read before the write, because the write itself would mark the
					' row as Modified. Only a row that was Unchanged is accepted again, so real
					' pending edits are never committed here.
					Dim ChildRowWasUnchanged = row.RowState = DataRowState.Unchanged
					Me.ChildDataSourceLinkNameColumn.ReadOnly = False
					row.ChildDataSourceLinkName = ChildCalcName
					' When the row had no other pending changes, accepting the change keeps the
					' filled-in name from showing as a pending edit on the row.
					If ChildRowWasUnchanged Then row.AcceptChanges()
					Me.ChildDataSourceLinkNameColumn.ReadOnly = True
				End If
				If Len(row.ParentDataSourceLinkName) = 0 Then
					' Force the row to calc and save this name now
					Dim ParentCalcName = GetCalculatedLinkName(row, False)
					Dim ParentRowWasUnchanged = row.RowState = DataRowState.Unchanged
					Me.ParentDataSourceLinkNameColumn.ReadOnly = False
					row.ParentDataSourceLinkName = ParentCalcName
					If ParentRowWasUnchanged Then row.AcceptChanges()
					Me.ParentDataSourceLinkNameColumn.ReadOnly = True
				End If
				Dim ChildLinkName As String = row.ChildDataSourceLinkName
				Dim ParentLinkName As String = row.ParentDataSourceLinkName
				' The first match in this ElseIf chain adds the row, so one row is added at most
				' once, but several rows can match. Names are compared without regard to case:
				' first as stored, then after EnsureStringIsNotEnclosed with "_FENSALIX_".
				If String.Equals(ChildLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) OrElse
					String.Equals(ParentLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
					ret.Add(row)
				ElseIf String.Equals(FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ChildLinkName, "_FENSALIX_", ""), LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) OrElse
					String.Equals(FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ParentLinkName, "_FENSALIX_", ""), LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
					ret.Add(row)
				ElseIf AlsoLookAtDataSourceName Then
					' Reached only when the text is a GUID that matched no link ID. It then
					' matches rows whose parent or child data source has that ID.
					Dim DataSourceID As Guid? = FENSALIXDataTypeConverter.TryConvert(Of Guid?)(LinkNameOrDataSourceLinkID)
					If DataSourceID IsNot Nothing Then
						If DataSourceID = row.ParentDataSourceID OrElse DataSourceID = row.ChildDataSourceID Then
							ret.Add(row)
						End If
					Else
						' Compare the names
						Dim ChildDSName As String = GetCalculatedDataSourceName(row, True)
						Dim ParentDSName As String = GetCalculatedDataSourceName(row, False)
						If String.Equals(ChildDSName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) OrElse
							String.Equals(ParentDSName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
							ret.Add(row)
						Else
							ChildDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ChildDSName, "_FENSALIX_", "")
							ChildDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ChildDSName, "FENSALIX_", "")
							ParentDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ParentDSName, "_FENSALIX_", "")
							ParentDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ParentDSName, "FENSALIX_", "")
							Dim LinkDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(LinkNameOrDataSourceLinkID, "_FENSALIX_", "")
							LinkDSName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(LinkDSName, "FENSALIX_", "")
							If String.Equals(ChildDSName, LinkDSName, StringComparison.OrdinalIgnoreCase) OrElse
								String.Equals(ParentDSName, LinkDSName, StringComparison.OrdinalIgnoreCase) Then
								ret.Add(row)
							End If
						End If
					End If
				End If
			Next
		End If

		Return ret
	End Function
	Public Function GetCalculatedLinkName(link As FENSALIX_DataSource_LinkRow, MainDataSourceIsParent As Boolean) As String
		' The data source list is loaded once per table instance and reused by all three
		' GetCalculated methods. Later metadata changes are not seen until a new table is used.
		' The name and the description differ only in the Boolean passed to GetLinkDescription:
		' False gives the name, True gives the description.
		If Me.m_DataSourceList Is Nothing Then Me.m_DataSourceList = FENSALIXMetaData.GetDataSourceList(True, Me.UserProps)
		Dim DataSourceList = Me.m_DataSourceList
		' A link missing either data source ID has no calculated name.
		If Not link.ParentDataSourceID.HasValue OrElse Not link.ChildDataSourceID.HasValue Then Return Nothing
		Return FENSALIXMetaData.GetLinkDescription(link.ParentDataSourceID.Value, link.ChildDataSourceID.Value, link.ParentKeyFields, link.ChildKeyFields, MainDataSourceIsParent, False, DataSourceList)
	End Function
	Public Function GetCalculatedLinkDescription(link As FENSALIX_DataSource_LinkRow, MainDataSourceIsParent As Boolean) As String
		If Me.m_DataSourceList Is Nothing Then Me.m_DataSourceList = FENSALIXMetaData.GetDataSourceList(True, Me.UserProps)
		Dim DataSourceList = Me.m_DataSourceList
		If Not link.ParentDataSourceID.HasValue OrElse Not link.ChildDataSourceID.HasValue Then Return Nothing
		Return FENSALIXMetaData.GetLinkDescription(link.ParentDataSourceID.Value, link.ChildDataSourceID.Value, link.ParentKeyFields, link.ChildKeyFields, MainDataSourceIsParent, True, DataSourceList)
	End Function
	''' <summary>
	''' Returns the name of the other side of the link: the child when MainDataSourceIsParent is
	''' True, otherwise the parent. Returns Nothing if that data source is not in the cached list.
	''' </summary>
	Public Function GetCalculatedDataSourceName(link As FENSALIX_DataSource_LinkRow, MainDataSourceIsParent As Boolean) As String
		If Me.m_DataSourceList Is Nothing Then Me.m_DataSourceList = FENSALIXMetaData.GetDataSourceList(True, Me.UserProps)
		Dim DataSourceList = Me.m_DataSourceList
		Dim dsrow As FENSALIX_DataSourceRow
		If MainDataSourceIsParent Then
			dsrow = DataSourceList.FindByDataSourceID(link.ChildDataSourceID.GetValueOrDefault)
		Else
			dsrow = DataSourceList.FindByDataSourceID(link.ParentDataSourceID.GetValueOrDefault)
		End If
		Dim ret As String = Nothing
		If dsrow IsNot Nothing Then
			ret = dsrow.DataSourceName
		End If
		Return ret
	End Function

	Public Overrides Sub AddColumnsForLoadingRowToEdit(View As FENSALIXDataViewDataSet)
		' At design time the base column set is used. At run time the columns come from the
		' metadata library for the default database.
		If FENSALIXEnvironmentLibrary.IsDesignTime() Then
			MyBase.AddColumnsForLoadingRowToEdit(View)
		Else
			CCCMetaDataLibrary.AddColumnsForDataSourceLinkTable(View.Columns, FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
		End If
	End Sub

	Public Overrides Function SetLinkedColumnValuesFromDataSet(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()
		If Not Me.IgnoreMetaData Then
			Return MyBase.SetLinkedColumnValuesFromDataSet(Row, ColumnsAlreadyLoaded, ColumnsNeeded)
		Else
			Return New FENSALIXDataColumn() {}
		End If
	End Function

	Public Shared Function CanUserModifyDataSourceLink(DataRow As FENSALIX_DataSource_LinkRow) As Boolean
		FENSALIXCheck.CheckNotNothing(DataRow, NameOf(DataRow))
		Dim ret As Boolean
		Dim dt = DataRow.Table
		' Returns False only when both IDs are present and both data sources are system data
		' sources. A link missing either ID can be modified.
		If DataRow.ParentDataSourceID IsNot Nothing AndAlso DataRow.ChildDataSourceID IsNot Nothing Then
			ret = Not FENSALIXDataSourceDataSet.AreBothDataSourcesSystem(DataRow.ParentDataSourceID.Value, DataRow.ChildDataSourceID.Value, dt.UserProps)
		Else
			ret = True
		End If
		Return ret
	End Function

	Private _AutoFillInDataSourceCaptionsWhenLoading As Boolean
	''' <summary>
	''' Set to True by both constructors and carried over by Clone.
	''' </summary>
	Public Property AutoFillInDataSourceCaptionsWhenLoading() As Boolean
		Get
			Return _AutoFillInDataSourceCaptionsWhenLoading
		End Get
		Set(value As Boolean)
			_AutoFillInDataSourceCaptionsWhenLoading = value
		End Set
	End Property

	Public Overrides Function Clone() As DataTable
		' Copies only the caption flag onto the clone. IgnoreMetaData and the cached data source
		' list are not copied here.
		Dim Table = TryCast(MyBase.Clone, FENSALIX_DataSource_LinkDataTable)
		Table.AutoFillInDataSourceCaptionsWhenLoading = Me.AutoFillInDataSourceCaptionsWhenLoading
		Return Table
	End Function

	Private m_DataSourceList As FENSALIX_DataSourceDataTable

	Public Function NewRowCustomAdded() As FENSALIX_DataSource_LinkRow
		' As with DataTable.NewRow, the row is created detached, so the caller must still add it
		' to the table.
		Dim Row = Me.NewRow
		Row.IsCustomAddedLink = True
		Return Row
	End Function

    ''' <summary>
    ''' The body is empty, so no defaults from metadata are applied for this table.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
	End Sub
End Class
