''' <summary>
''' Edits a single data source definition: the DataSource row with its columns, links, source
''' options, column options and user-defined lookup values, and offers its columns through
''' ICCCAvailableColumnList. Option rows are kept only when the source may have options; otherwise
''' EnsureDataSourceOptionsAreLoadedIfApplicable deletes them. Save relies on DataSource row 0. For
''' a source not yet stored, it marks rows as Added and decides link by link which to insert. It
''' then passes each table through the schema step, runs the base save and marks cached data as
''' updated. AttemptFillInRequiredFields and FixColumnData adjust row values in place.
''' </summary>
Public Class FENSALIXDataSourceDataSetEditable
	Inherits FENSALIXDataSet
	Implements ICCCAvailableColumnList

	Public Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Sub OnHasUserEditedDataChanged()
		MyBase.OnHasUserEditedDataChanged()
	End Sub

	''' <summary>
	''' False when there is no DataSource row, or when row 0's IsTempTable is null.
	''' </summary>
	Public ReadOnly Property IsTempTable As Boolean
		Get
			If DataSource.Rows.Count > 0 Then
				Return DataSource(0).IsTempTable.GetValueOrDefault
			Else
				Return False
			End If
		End Get
	End Property

	''' <summary>
	''' Options are allowed only for fixed, non-temporary sources; a null flag counts as False. When
	''' CheckHasPermission is set, the user must also have Open permission on the
	''' FENSALIXDataSourceManager screen.
	''' </summary>
	Public Shared Function AllowSetDataSourceOptions(ByVal DataSourceRow As FENSALIX_DataSourceRow, ByVal CheckHasPermission As Boolean) As Boolean
		FENSALIXCheck.CheckNotNothing(DataSourceRow, "DataSourceRow")

		If DataSourceRow.IsFixed.GetValueOrDefault Then
			If Not DataSourceRow.IsTempTable.GetValueOrDefault Then
				Return Not CheckHasPermission OrElse FENSALIXPermissionsLibrary.DoesUserHavePermission(DataSourceRow.Table.GetCurrentUserName, "FENSALIXDataSourceManager", "Open", PermissionObjectType.Screen, False, DataSourceRow.Table.UserProps)
			End If
		End If
		Return False
	End Function

	Public ReadOnly Property CanSetDataSourceOptions(ByVal CheckHasPermission As Boolean) As Boolean
		Get
			' False when the set has no DataSource row; otherwise the answer comes from
			' AllowSetDataSourceOptions for row 0.
			Return Me.DataSource.Rows.Count > 0 AndAlso AllowSetDataSourceOptions(Me.DataSource(0), CheckHasPermission)
		End Get
	End Property

	Protected Overrides Sub InitClass()
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_ColumnDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_LinkDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OptionsDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_Column_OptionsDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_UserDefinedFieldLookupValuesDataTable)(Me))

		Call AutoAddRelationsToParentTable(DataSource)
		' Besides the relations added from DataSource, column options are related to lookup values
		' by DataSourceColumnName, a name rather than a key.
		Call EnsureRelationIsAdded(Me.DataSourceColumnOptions.DataSourceColumnNameColumn, Me.UserDefinedFieldLookupValues.DataSourceColumnNameColumn, "")
	End Sub

	Public Sub EnsureDataSourceOptionsAreLoadedIfApplicable()
		' The permission check is skipped here. When options are allowed, option rows are created
		' in the database if needed and every DataSource child table is reloaded. Otherwise every
		' option and column-option row in the set is marked deleted.
		If Me.CanSetDataSourceOptions(False) Then
			Dim gID As Guid?

			gID = Me.DataSource(0).DataSourceID
			FENSALIXMetaData.EnsureDataSourceOptionsAreCreated(gID.Value, Nothing)
			Me.LoadRelatedChildData(Me.DataSource)
		Else
			' Select() returns a snapshot array of non-deleted rows, so deleting inside the loop
			' does not disturb the enumeration.
			For Each r In Me.DataSourceColumnOptions.Select()
				r.Delete()
			Next
			For Each r In Me.DataSourceOptions.Select()
				r.Delete()
			Next
		End If
	End Sub

	''' <summary>
	''' Loads, from the database, the rows of every table that hangs off DataSource (columns,
	''' links, options ...) that belong to this one data source. The DataSource row itself must
	''' already be in this data set.
	''' </summary>
	Public Sub LoadChildDataForDataSourceID(ByVal DataSourceID As Guid)
		For Each Relation As DataRelation In Me.Relations
			If Relation.ParentTable Is Me.DataSource Then
				Dim ChildFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DirectCast(Relation.ChildTable, FENSALIXDataTable))
				' Only the first child column of each relation is filtered on, so that column must
				' hold the data source ID.
				ChildFilter.Filters.SetColumnFilter(Relation.ChildColumns(0), DataSourceID)
				Me.LoadRelatedChildData(Relation, ChildFilter)
			End If
		Next
	End Sub

	Public ReadOnly Property DataSource As FENSALIX_DataSourceDataTable
		Get
			Return Me.Tables("FENSALIX_DataSource")
		End Get
	End Property

	Public ReadOnly Property Columns As FENSALIX_DataSource_ColumnDataTable
		Get
			Return Me.Tables("FENSALIX_DataSource_Column")
		End Get
	End Property

	Public ReadOnly Property Links As FENSALIX_DataSource_LinkDataTable
		Get
			Return Me.Tables("FENSALIX_DataSource_Link")
		End Get
	End Property

	Public ReadOnly Property DataSourceOptions As FENSALIX_DataSource_OptionsDataTable
		Get
			Return Me.Tables("FENSALIX_DataSource_Options")
		End Get
	End Property

	Public ReadOnly Property DataSourceColumnOptions As FENSALIX_DataSource_Column_OptionsDataTable
		Get
			Return Me.Tables("FENSALIX_DataSource_Column_Options")
		End Get
	End Property

	Public ReadOnly Property UserDefinedFieldLookupValues As FENSALIX_UserDefinedFieldLookupValuesDataTable
		Get
			Return Me.Tables("FENSALIX_UserDefinedFieldLookupValues")
		End Get
	End Property

	Public ReadOnly Property IncludeSortOrderWhenColumnIsNotVisible As Boolean Implements ICCCAvailableColumnList.IncludeSortOrderWhenColumnIsNotVisible
		Get
			Return True
		End Get
	End Property

	Public ReadOnly Property DataSourceDefinition As FENSALIXDataSourceDataSet Implements ICCCAvailableColumnList.DataSourceDefinition
		Get
			Return Nothing
		End Get
	End Property

	Public Overrides Sub Save()
		Dim dsRow As FENSALIX_DataSourceRow
		Dim tLinks As FENSALIX_DataSource_LinkDataTable
		Dim v As FENSALIXDataViewDataSet
		Dim gID As Guid?

		' For a source not yet stored, every table except Links is marked Added. Links are judged
		' one by one because a link can already be stored from the other data source's side.
		If Not DoesDataSourceExistInDatabase() Then
			For Each t As DataTable In Tables
				If t IsNot Links Then
					FENSALIXDataSetLibrary.MarkRowsAsAdded(t)
				End If
			Next

			tLinks = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_LinkDataTable)()
			tLinks.UserProps = UserProps
			v = FENSALIXDataViewDataSet.CreateDataView(tLinks)
			v.Columns.AddDBColumns()
			gID = DataSource(0).DataSourceID
			' The two Or filters load every stored link in which this source is either the parent
			' or the child.
			v.Filters.AddRow(LogicAndOr.[Or], tLinks.ParentDataSourceIDColumn, FilterOperator.OperatorEquals, gID, False)
			v.Filters.AddRow(LogicAndOr.[Or], tLinks.ChildDataSourceIDColumn, FilterOperator.OperatorEquals, gID, False)
			tLinks.Load(v)

			For Each lRow As FENSALIX_DataSource_LinkRow In Links
				' A link already stored is accepted as unchanged. A new link is accepted, and so
				' not inserted, when the data source at its other end cannot be found. Otherwise
				' it is marked Added. Example: a link from this source to a child that
				' FindDataSource returns Nothing for is left out of the save.
				If tLinks.FindByDataSourceLinkID(lRow.DataSourceLinkID.GetValueOrDefault) Is Nothing Then
					If lRow.ParentDataSourceID.GetValueOrDefault = gID AndAlso FENSALIXMetaData.FindDataSource(lRow.ChildDataSourceID.GetValueOrDefault, UserProps, Nothing) Is Nothing Then
						lRow.AcceptChanges()
						Continue For
					End If
					If lRow.ChildDataSourceID.GetValueOrDefault = gID AndAlso FENSALIXMetaData.FindDataSource(lRow.ParentDataSourceID.GetValueOrDefault, UserProps, Nothing) Is Nothing Then
						lRow.AcceptChanges()
						Continue For
					End If
					FENSALIXDataSetLibrary.MarkRowsAsAdded(New DataRow() {lRow})
				Else
					lRow.AcceptChanges()
				End If
			Next
		End If

		' Each table is handed, with the default database's metadata schema, to
		' IgnoreAnyColumnsThatDoNotExistInSchema before the base save. The schema is fetched again
		' on every pass.
		For Each tbl As FENSALIXDataTable In Tables
			Dim dsSchema As FENSALIXDatabaseSchemaDataSet

			dsSchema = FENSALIXMetaDataLibrary.GetMetaDataSchema(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
			CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSchemaLibrary).GetInstance().IgnoreAnyColumnsThatDoNotExistInSchema(tbl, dsSchema)
		Next

		MyBase.Save()

		' Needs row 0. Only Always and ShortDurationOnly sources have their cached data marked as
		' updated; other cache levels are left alone.
		dsRow = DataSource(0)
		Select Case dsRow.CacheLevel
			Case CacheLevel.Always, CacheLevel.ShortDurationOnly
				FENSALIXDataCache.MarkDataSourceAsUpdated(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(dsRow, True), dsRow.DataSourceName, dsRow.DataSourceID, UserProps)
		End Select
	End Sub

	''' <summary>
	''' Asks for a Count grand total on DataSourceIDColumn, filtered to row 0's ID. It is true only
	''' when that count is above zero, and false when no totals row comes back. A null DataSourceID
	''' on row 0 throws at .Value.
	''' </summary>
	Private Function DoesDataSourceExistInDatabase() As Boolean
		Dim t As FENSALIX_DataSourceDataTable
		Dim v As FENSALIXDataViewDataSet
		Dim dt As DataTable

		t = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)()
		v = FENSALIXDataViewDataSet.CreateDataView(t)
		v.Filters.SetColumnFilter(t.DataSourceIDColumn, DataSource(0).DataSourceID.Value)
		v.Columns.EnsureColumnIsSelected(False, False, t.DataSourceIDColumn, AggregateFunction.Count)
		dt = t.TableAdapter.LoadGrandTotals(t, v, Nothing, Nothing)

		If dt.Rows.Count > 0 Then
			Return CInt(dt.Rows(0)(0)) > 0
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Null IsVisible on column rows becomes True, and null availability on the DataSource row
	''' becomes OnlineOnly. Any other non-nullable Boolean column left null becomes False. Deleted
	''' rows are skipped because their current values cannot be read.
	''' </summary>
	Public Sub AttemptFillInRequiredFields()
		For Each t As DataTable In Tables
			For Each r As DataRow In t.Rows
				If r.RowState <> DataRowState.Deleted Then
					If t Is Columns AndAlso r.IsNull(Columns.IsVisibleColumn) Then
						r(Columns.IsVisibleColumn) = True
					End If
					If t Is DataSource AndAlso r.IsNull(DataSource.DataSourceAvailabilityColumn) Then
						r(DataSource.DataSourceAvailabilityColumn) = DataToUse.OnlineOnly
					End If
					For Each c As DataColumn In t.Columns
						If Not c.AllowDBNull AndAlso r.IsNull(c) AndAlso c.DataType Is GetType(Boolean) Then
							r(c) = False
						End If
					Next
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Clears settings that do not apply to each column type. DB columns lose link and expression
	''' settings. Expression columns lose link settings and the required, autonumber and primary key
	''' flags. Linked columns lose the expression and those same flags. Other types are left
	''' unchanged.
	''' </summary>
	Public Sub FixColumnData()
		Dim cRow As FENSALIX_DataSource_ColumnRow

		For Each cRow In Columns.Select()
			Select Case cRow.ColumnType
				Case ColumnType.DBColumn
					cRow.LinkColumnToUseFromLinkedTable = Nothing
					cRow.LinkDatabaseName = Nothing
					cRow.LinkKeyColumnFromThisDataSource = Nothing
					cRow.LinkKeyColumnInLinkedTable = Nothing
					cRow.LinkLinkedTable = Nothing
					cRow.ColumnExpressionText = Nothing

				Case ColumnType.ExpressionColumn
					cRow.DBIsRequired = False
					cRow.IsAutonumber = False
					cRow.IsPrimaryKey = False
					cRow.LinkColumnToUseFromLinkedTable = Nothing
					cRow.LinkDatabaseName = Nothing
					cRow.LinkKeyColumnFromThisDataSource = Nothing
					cRow.LinkKeyColumnInLinkedTable = Nothing
					cRow.LinkLinkedTable = Nothing

				Case ColumnType.LinkedColumn
					cRow.ColumnExpressionText = Nothing
					cRow.DBIsRequired = False
					cRow.IsAutonumber = False
					cRow.IsPrimaryKey = False

			End Select
		Next
	End Sub

	Public Sub RemoveUDFValuesForDataSourceColumn(ByVal DataSourceColumnName As String)
		Dim rows() As FENSALIX_UserDefinedFieldLookupValuesRow
		Dim r As FENSALIX_UserDefinedFieldLookupValuesRow

		' Nothing happens for an empty table or a blank name. Single quotes are doubled for the
		' Select expression, so Cust'Ref is matched as 'Cust''Ref'.
		If Me.UserDefinedFieldLookupValues.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(DataSourceColumnName) Then
			rows = Me.UserDefinedFieldLookupValues.Select(String.Format("{0}='{1}'", Me.UserDefinedFieldLookupValues.DataSourceColumnNameColumn.ColumnName, DataSourceColumnName.Replace("'", "''")))
			For Each r In rows
				r.Delete()
			Next
		End If
	End Sub

	''' <summary>
	''' After the base copy, if the copied row is a DataSource row and the original set is of this
	''' type, every original link whose parent or child is this data source is also loaded into
	''' Links. Both directions of linking therefore come along with the copied row.
	''' </summary>
	Public Overrides Function CopyDataForOriginalRow(ByVal OriginalRow As FENSALIXDataRow, ByVal ForceReloadData As Boolean, ByVal v As FENSALIXDataViewDataSet) As FENSALIXDataRow
		Dim DataSourceRow As FENSALIX_DataSourceRow
		Dim dsOriginal As FENSALIXDataSourceDataSetEditable

		Dim Row As FENSALIXDataRow
		Row = MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, v)

		dsOriginal = TryCast(OriginalDataSet, FENSALIXDataSourceDataSetEditable)
		DataSourceRow = TryCast(Row, FENSALIX_DataSourceRow)
		If DataSourceRow IsNot Nothing AndAlso dsOriginal IsNot Nothing Then
			For Each r In dsOriginal.Links.Select().Where(Function(rr) rr.ParentDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault OrElse rr.ChildDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
				FENSALIXDataSetLibrary.LoadDataRow(Me.Links, r, True, Nothing)
			Next
		End If

		Return Row
	End Function

	Public Overrides Function CopyDataForOriginalTable(ByVal OriginalTable As FENSALIXDataTable, ByVal ForceReloadData As Boolean) As FENSALIXDataTable
		Dim Table As FENSALIXDataTable

		Table = MyBase.CopyDataForOriginalTable(OriginalTable, ForceReloadData)

		Return Table
	End Function

	Public Function FindByDataSourceColumnID(ByVal DataSourceColumnID As Guid) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByDataSourceColumnID
		Return Me.Columns.FindByDataSourceColumnID(DataSourceColumnID)
	End Function

	Public Function FindByColumnName(ByVal ColumnName As String) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByColumnName
		Return Me.Columns.FindByDataSourceColumnName(ColumnName)
	End Function

	Public Function GetAllColumns() As IEnumerable(Of ICCCAvailableColumn) Implements ICCCAvailableColumnList.GetAllColumns
		' Select() with no filter yields every column row except those marked deleted.
		Return Me.Columns.Select
	End Function

	Public Function GetColumnsAsTable(ByVal IncludeHiddenColumns As Boolean, ByVal OriginalView As FENSALIXDataViewDataSet) As FENSALIX_DataView_ColumnDataTable Implements ICCCAvailableColumnList.GetColumnsAsTable
		Return FENSALIXDataSourceDataSet.GetAvailableColumnsFromDataSource(Me.Columns.Select, IncludeHiddenColumns, OriginalView)
	End Function

End Class
