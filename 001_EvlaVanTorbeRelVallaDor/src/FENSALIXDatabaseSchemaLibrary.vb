Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public  Class FENSALIXDatabaseSchemaLibrary
	Inherits CCCbaseDataLibrary(Of FENSALIXDatabaseSchemaLibrary)


	Private m_Schema As New Generic.Dictionary(Of String, FENSALIXDatabaseSchemaDataSet)

	''' <summary>
	''' Creates a new CCCbasDataLibrary set up as a Shared Replaceable Instance
	''' </summary>
	Public Sub New()
		MyBase.New(False)
	End Sub

	''' <summary>
	''' Creates a new  CCCbasDataLibrary. The  UseAsLocalInstance parameter
	''' defines whether the instance should be set up as a Shared replaceable 
	''' instance.
	''' </summary>
	''' <param name="UseAsLocalInstance">If true, the object will be created with
	''' no connection to the shared replaceable instances, meaning that this object
	''' acts as a local instance.
	''' If false, then the object is set up as a Shared replaceable instance.</param>
	Public Sub New(ByVal UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)
	End Sub

	''' <summary>
	''' Fill database table
	''' </summary>
	Public Sub FillDBTable(ByVal DBTable As FENSALIXDatabaseSchemaDataSet.DBTablesDataTable, ByVal TableName As String, ByVal DbInfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal ClearBeforeFill As Boolean)
		Using ts = New FENSALIXTransactionScope(DbInfo, TransactionScopeOption.Suppress)
			' Each adapter gets a new connection from the factory rather than reusing one.
			Dim DBTableTableAdpt As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBTablesTableAdapter()
			DBTableTableAdpt.ClearBeforeFill = ClearBeforeFill
			DBTableTableAdpt.Connection = DataObjectFactory.CreateConnection()

			'replace * with % for SQL wildcards
			TableName = TableName.Replace("*", "%")

			DBTableTableAdpt.Fill(DBTable, TableName)
			ts.Complete()
		End Using
	End Sub

	Public Sub FillDBColumns(ByVal DBColumns As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal TableName As String, DbInfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal ClearBeforeFill As Boolean)
		Me.FillDBColumns(DBColumns, TableName, DbInfo, ClearBeforeFill, False)
	End Sub

	''' <summary>
	''' Fill database table
	''' </summary>
	Public Sub FillDBColumns(ByVal DBColumns As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal TableName As String, DbInfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal ClearBeforeFill As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean)
		' Schema reads run with any ambient transaction suppressed. Complete is reached only
		' when every step succeeded.
		Using ts = New FENSALIXTransactionScope(DbInfo, TransactionScopeOption.Suppress)
			'replace * with % for SQL wildcards
			TableName = TableName.Replace("*", "%")

			' sp_refreshview runs only for an exact name, because a LIKE pattern cannot name a
			' single view. The IF EXISTS guard skips base tables and unknown names. Views are
			' refreshed so that the column read below reflects their current underlying
			' tables. The refresh goes through DataCommandLibrary on its own connection, not
			' through the adapter's connection.
			If Not TableName.Contains("%") Then
				'Can't refresh using a wildcard 
				Dim sql = "IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'VIEW' AND TABLE_NAME = @ViewName) EXEC sp_refreshview @ViewName"
				Dim cmd = New FENSALIXDataCommandParameters(sql, CommandType.Text, "SCHEMA", Nothing)
				cmd.AddParameter("@ViewName", TableName)
				' Caching is turned off so the refresh really runs on every call and is not
				' answered from a cached result.
				cmd.AllowDataCaching = False
				DataCommandLibrary.CommandExecute(cmd)
			End If

			Dim DBColumnsTableAdpt As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBColumnsTableAdapter()
			DBColumnsTableAdpt.ClearBeforeFill = ClearBeforeFill
			DBColumnsTableAdpt.Connection = DataObjectFactory.CreateConnection()

			Try
				If LoadDetailedAdvancedInfo Then
					DBColumnsTableAdpt.Fill(DBColumns, TableName)
				Else
					DBColumnsTableAdpt.FillBasic(DBColumns, TableName)
				End If
			Catch ex As Exception
				Throw
			End Try

			ts.Complete()
		End Using
	End Sub

	Public Sub FillDBForeignKeys(ByVal DBForeignKeys As FENSALIXDatabaseSchemaDataSet.DBForeignKeysDataTable, ByVal TableName As String, DbInfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal IncludeFKsWhereThisDataSourceIsChild As Boolean)
		' DBForeignKeys must belong to a FENSALIXDatabaseSchemaDataSet. The PK and FK column
		' tables are filled into that same dataset.
		Dim DbSchema As FENSALIXDatabaseSchemaDataSet = DBForeignKeys.DataSet
		Using ts = New FENSALIXTransactionScope(DbInfo, TransactionScopeOption.Suppress)
			' All three adapters share this one connection.
			Dim cn = DataObjectFactory.CreateConnection()

			TableName = TableName.Replace("*", "%")

			Dim FKadapter As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBForeignKeysTableAdapter()
			FKadapter.Connection = cn
			FKadapter.Fill(DBForeignKeys, TableName)

			Dim PkColAdapter As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBForeignKeysPKColumnsTableAdapter()
			PkColAdapter.Connection = cn
			' PK columns are filled without a table name filter. The referenced unique key can
			' sit on a table other than TableName.
			PkColAdapter.Fill(DbSchema.DBForeignKeysPKColumns)

			Dim FKColAdapter As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBForeignKeysFKColumnsTableAdapter()
			FKColAdapter.Connection = cn
			FKColAdapter.Fill(DbSchema.DBForeignKeysFKColumns, TableName)

			ts.Complete()
		End Using

		'build up friendly strings list FK columns and PK columns
		DBForeignKeys.ForeignKeyColumnsColumn.ReadOnly = False
		DBForeignKeys.UniqueKeyColumnsColumn.ReadOnly = False
		For Each drwFK As FENSALIXDatabaseSchemaDataSet.DBForeignKeysRow In DBForeignKeys.Select
			' Both column lists are sorted by COLUMN_NAME, not by key position. For example,
			' an FK on (B, A) produces "A, B".
			Dim drwFKCol() As FENSALIXDatabaseSchemaDataSet.DBForeignKeysFKColumnsRow = DbSchema.DBForeignKeysFKColumns.Select("ForeignKeyName='" & drwFK.ForeignKeyName & "'", "COLUMN_NAME")
			Dim drwPKCol() As FENSALIXDatabaseSchemaDataSet.DBForeignKeysPKColumnsRow = DbSchema.DBForeignKeysPKColumns.Select("UniqueKeyName='" & drwFK.UniqueKeyName & "'", "COLUMN_NAME")
			' Foreign keys whose FK and PK column counts differ keep their column lists
			' unfilled.
			If drwPKCol.Length = drwFKCol.Length Then
				FENSALIXCheck.CheckCondition(drwPKCol.Length = drwFKCol.Length, "Expected there to be the same number of Foreign Key columns and Primary Key columns - FK: {0}", drwFK.ForeignKeyName)
				For Each drwCol As FENSALIXDatabaseSchemaDataSet.DBForeignKeysFKColumnsRow In drwFKCol
					' A blank list gets no leading separator, so columns A then B give "A, B".
					If Len(drwFK.ForeignKeyColumns) > 0 Then drwFK.ForeignKeyColumns &= ", "
					drwFK.ForeignKeyColumns &= drwCol.COLUMN_NAME
				Next

				For Each drwCol As FENSALIXDatabaseSchemaDataSet.DBForeignKeysPKColumnsRow In drwPKCol
					If Len(drwFK.UniqueKeyColumns) > 0 Then drwFK.UniqueKeyColumns &= ", "
					drwFK.UniqueKeyColumns &= drwCol.COLUMN_NAME
				Next
			End If
		Next
		DBForeignKeys.ForeignKeyColumnsColumn.ReadOnly = True
		DBForeignKeys.UniqueKeyColumnsColumn.ReadOnly = True
		' AcceptChanges leaves the derived strings as unchanged data rather than pending
		' edits.
		DBForeignKeys.AcceptChanges()
	End Sub

	Public Function GetSchema(ByVal dbinfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal TableName As String, ByVal UseCachedSchema As Boolean) As FENSALIXDatabaseSchemaDataSet
		' The cache key is case-sensitive and uses the name exactly as given, before any '*'
		' to '%' replacement. For example, "Main" and "Customers" give "Main.Customers", and
		' "customers" would be a separate entry.
		Dim Key = dbinfo.LogicalDatabaseName & "." & TableName
		Dim schema As FENSALIXDatabaseSchemaDataSet = Nothing
		If UseCachedSchema Then
			m_Schema.TryGetValue(Key, schema)
		End If

		' A schema is only loaded for provider type 0. For any other provider, a cache miss
		' returns Nothing. When UseCachedSchema is False, a fresh schema is still loaded and
		' then replaces the cached entry.
		If schema Is Nothing AndAlso dbinfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.SQLServer Then
			schema = New FENSALIXDatabaseSchemaDataSet
			FillDBTable(schema.DBTables, TableName, dbinfo, True)

			' An empty table lookup throws here rather than caching a schema that has no table
			' row. Callers read DBTables(0).ObjectName.
			If schema.DBTables.Count = 0 Then
				Throw New FENSALIXSchemaException("The table '" & TableName & "' does not appear to exist in the database '" & dbinfo.DatabaseDescription & "'", TableName)
			End If

			FillDBColumns(schema.DBColumns, TableName, dbinfo, True)
			m_Schema(Key) = schema
		End If

		Return schema
	End Function

	Public Function GetSchemaFromSQLText(ByVal SQLDatasourceText As String, ByVal DataSourceName As String) As FENSALIXDatabaseSchemaDataSet
		FENSALIXCheck.CheckNotBlank(SQLDatasourceText, "SQLDatasource")
		Dim schema = New FENSALIXDatabaseSchemaDataSet
		' The same name goes on the table row and on every column's ObjectName. Later lookups
		' find the columns through DBTables(0).ObjectName.
		If Len(DataSourceName) = 0 Then
			DataSourceName = "SQLDatasource"
		End If
		schema.DBTables.AddDBTablesRow(DataSourceName)
		FillDBColumnsBySQLText(schema.DBColumns, SQLDatasourceText, DataSourceName)

		Return schema
	End Function

	''' <summary>
	''' Fills the DBColumns table with details of the columns returned by the SQL Datasource text.
	''' </summary>
	''' <param name="DBColumns">The DBColumns table to fill</param>
	''' <param name="SQLDatasourceText">The SQL text to use to fill the table with.</param>
	''' <param name="DataSourceName">The name used for the SQL datasource (not that important)</param>
	''' <remarks>see also FillDBColumns which is basically the same thing but for a table name</remarks>
	Public Sub FillDBColumnsBySQLText(ByVal DBColumns As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal SQLDatasourceText As String, ByVal DataSourceName As String)
		If Len(DataSourceName) = 0 Then
			DataSourceName = "SQLDatasource"
		End If

		'Sanitise the SQL first.
		SQLDatasourceText = SQLLanguageWriter.ReplaceSystemValueTags(SQLDatasourceText, FilterOperator.OperatorEquals, True, Nothing)
		SQLDatasourceText = SQLLanguageWriter.SQLLanguageFormatter.SanitiseSQLString(SQLDatasourceText)

		' The SQL text always runs against the default database, whatever database the text
		' was written for.
		Using ts = New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)
			'Note - we don't want to worry about optimizing this temporary dataset alot
			Dim adapter As New FENSALIXDatabaseSchemaDataSetTableAdapters.DBColumnsTableAdapter
			adapter.Connection = DataObjectFactory.CreateConnection()

			Try
				adapter.FillBySQLText(DBColumns, SQLDatasourceText)
			Catch ex As Exception
				Throw
			End Try

			' Select with no filter returns every row in DBColumns, so ObjectName is
			' overwritten on rows that were already there too, not only on new ones.
			For Each drw As FENSALIXDatabaseSchemaDataSet.DBColumnsRow In DBColumns.Select
				drw.ObjectName = DataSourceName
			Next

			ts.Complete()
		End Using
	End Sub

	Public Function GetSchemaFromOLEDBSource(ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal Source As String) As FENSALIXDatabaseSchemaDataSet
		FENSALIXCheck.CheckNotNothing(OLEDBConnectionType, "OLEDBConnectionType")
		Dim schema = New FENSALIXDatabaseSchemaDataSet
		' "OLEDBDatasource" must match the ObjectName given to each column below, for the same
		' lookup reason.
		schema.DBTables.AddDBTablesRow("OLEDBDatasource")
		Dim olebdcon = New CCCOLEDBConnectionLibrary(OLEDBConnectionType)
		olebdcon.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
		olebdcon.Source = Source
		FillDBColumnsByOLEDBConnection(schema.DBColumns, olebdcon)

		Return schema
	End Function

	Private Sub FillDBColumnsByOLEDBConnection(ByVal DBColumns As FENSALIXDatabaseSchemaDataSet.DBColumnsDataTable, ByVal OLEDBConLib As CCCOLEDBConnectionLibrary)
		FENSALIXCheck.CheckNotNothing(OLEDBConLib, "OLEDBConLib")
		Dim tbl = OLEDBConLib.GetColumnListAsDataTable
		For Each drw As DataRow In tbl.Rows
			Dim newdrw As FENSALIXDatabaseSchemaDataSet.DBColumnsRow = DBColumns.NewDBColumnsRow
			With newdrw
				.ObjectName = "OLEDBDatasource"
				.IsView = False
				.ColumnName = drw("ColumnName")
				Dim type As String = Trim(drw("DataType").ToString)
				If String.Equals(type, "System.String", StringComparison.OrdinalIgnoreCase) Then
					' A missing or non-positive size becomes -1, so a size of 0 gives -1 and
					' 50 stays 50. Non-string columns leave MaxTextLength unset.
					If drw.IsNull("ColumnSize") Then
						.MaxTextLength = -1
					Else
						.MaxTextLength = drw("ColumnSize")
						If .MaxTextLength <= 0 Then .MaxTextLength = -1
					End If
				End If
				.IsNullable = drw("AllowDBNull")
				.IsPK = drw("IsKey")
				.IsIdentity = drw("IsAutoIncrement")
				.CodeDataType = type
				.ShouldTrimText = False
			End With
			DBColumns.Rows.Add(newdrw)
		Next
		' AcceptChanges marks the built rows as unchanged data rather than pending inserts.
		DBColumns.AcceptChanges()
	End Sub

	''' <summary>
	''' This method will take the given table and make sure that all columns have been 'selected' in the DataView that
	''' actually exist in the schema for the table. For instance, you might use this when designing a report via a DataView
	''' but your end users will only be selecting/deselecting the data columns for the report via which ever tables they
	''' happen to see in the schema - different users/groups will get to see different fields. So if you have a DataView
	''' that contains columns [PSMNo],[Vehicle],[Name] but you know that the user system only exposes the columns [PSMNo]
	''' and [Vehicle] when running Transport reports via the schmea, then you should call this method to ensure that
	''' the column [Name] does not get 'selected' in the report/dataview.
	''' </summary>
	''' <param name="Columns">Columns - the column collection from the dataview</param>
	''' <param name="dbinfo">dbinfo - the database to query</param>
	''' <param name="TableName">TableName - the table listed in the schema layer that cooresponds with the dataview</param>
	Public Sub AddDataViewColumnsThatExistInSchema(ByVal Columns As FENSALIX_DataView_ColumnDataTable, ByVal dbinfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal TableName As String)
		Dim schema As FENSALIXDatabaseSchemaDataSet = GetSchema(dbinfo, TableName, True)
		AddDataViewColumnsThatExistInSchema(Columns, schema)
	End Sub

	''' <summary>
	''' This method will take the given table and make sure that all columns have been 'selected' in the DataView that
	''' actually exist in the schema for the table. For instance, you might use this when designing a report via a DataView
	''' but your end users will only be selecting/deselecting the data columns for the report via which ever tables they
	''' happen to see in the schema - different users/groups will get to see different fields. So if you have a DataView
	''' that contains columns [PSMNo],[Vehicle],[Name] but you know that the user system only exposes the columns [PSMNo]
	''' and [Vehicle] when running Transport reports via the schmea, then you should call this method to ensure that
	''' the column [Name] does not get 'selected' in the report/dataview.
	''' </summary>
	''' <param name="Columns">Columns - the column collection from the dataview</param>
	''' <param name="schema">schema - the schema of the table that cooresponds with the dataview</param>
	Public Sub AddDataViewColumnsThatExistInSchema(ByVal Columns As FENSALIX_DataView_ColumnDataTable, ByVal schema As FENSALIXDatabaseSchemaDataSet)
		' With no table row this does nothing. The remove overload instead clears every column
		' in that case.
		If schema.DBTables.Count > 0 Then
			Dim ViewName = schema.DBTables(0).ObjectName
			Dim availCols As ICCCAvailableColumnList = Columns.DataSet.GetAvailableColumnList
			' Only schema columns for the first table's object are considered. Each one must
			' also be in the available column list before it is selected.
			For Each drw As FENSALIXDatabaseSchemaDataSet.DBColumnsRow In schema.DBColumns.Select(schema.DBColumns.ObjectNameColumn.ColumnName & "='" & ViewName & "'")
				If availCols.FindByColumnName(drw.ColumnName) IsNot Nothing Then
					Columns.EnsureColumnIsSelected(False, False, drw.ColumnName)
				End If
			Next
		End If
	End Sub


	''' <summary>
	''' This method will take the given table and make sure that any any columns that have been 'selected' in
	''' this DataView that do NOT exist in the schema are removed.
	''' </summary>
	''' <param name="Columns">Columns - the column collection from the dataview</param>
	''' <param name="dbinfo">dbinfo - the database to query</param>
	''' <param name="TableName">TableName - the table listed in the schema layer that cooresponds with the dataview</param>
	Public Sub RemoveDataViewColumnsThatDoNotExistInSchema(ByVal Columns As FENSALIX_DataView_ColumnDataTable, ByVal dbinfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal TableName As String)
		Dim Schema = GetSchema(dbinfo, TableName, True)
		RemoveDataViewColumnsThatDoNotExistInSchema(Columns, Schema)

	End Sub

	''' <summary>
	''' This method will take the given table and make sure that any any columns that have been 'selected' in
	''' this DataView that do NOT exist in the schema are removed.
	''' </summary>
	''' <param name="Columns">Columns - the column collection from the dataview</param>
	''' <param name="schema">Schema describing the data fields available for this column when it is queried</param>
	Public Sub RemoveDataViewColumnsThatDoNotExistInSchema(ByVal Columns As FENSALIX_DataView_ColumnDataTable, ByVal schema As FENSALIXDatabaseSchemaDataSet)
		' An empty schema removes every column, including ones that are not database columns.
		If schema.DBTables.Count = 0 Then
			Columns.Clear()
		Else
			Dim ViewName = schema.DBTables(0).ObjectName
			' Select returns an array, so removing rows inside the loop does not disturb the
			' iteration. Only DBColumn-type columns are removed. Other column types stay even
			' when the schema lacks them.
			For Each drw As FENSALIX_DataView_ColumnRow In Columns.Select
				If FENSALIXDataSourceDataSet.FindDataSourceColumn(drw.AvailableColumn).ColumnType = ColumnType.DBColumn _
				   AndAlso schema.DBColumns.FindByColumnName(ViewName, drw.DataViewColumnName) Is Nothing Then
					'Column does not exist in schema, remove it from the dataview
					Columns.RemoveRow(drw)
				End If
			Next

			For Each drw As FENSALIX_DataView_ColumnRow In Columns.Select
				Dim ColInfo = FENSALIXDataSourceDataSet.FindDataSourceColumn(drw.AvailableColumn)
				Select Case ColInfo.ColumnType
					Case ColumnType.Unspecified
						'Column is invalid...
					Case ColumnType.ReadOnlyColumn
						'Column is warning column - preserve it
					Case Else
						'nothing really to do here
				End Select
			Next
		End If
	End Sub

	Public Sub IgnoreAnyColumnsThatDoNotExistInSchema(ByVal tbl As FENSALIXDataTable, ByVal schema As FENSALIXDatabaseSchemaDataSet)
		'The datatable definitely contains child columns that exist on other datatbales describing parent tables.
		'We should exclude those columns from this update statement.
		For Each Col As DataColumn In tbl.Columns
			Dim FENSALIXCol = TryCast(Col, FENSALIXDataColumn)
			If FENSALIXCol IsNot Nothing Then
				' The flag is set to True or False on every pass, so a flag left by an earlier
				' schema is always overwritten. Columns that are not FENSALIXDataColumn keep
				' whatever flag they had.
				If FENSALIXCol.DataSourceColumnInfo IsNot Nothing _
								  AndAlso FENSALIXCol.DataSourceColumnInfo.ColumnType = ColumnType.DBColumn Then
					'Column has an 'alternative' marker - do this column only get used if in the schema on this
					'database.  
					If schema.DBColumns.FindByColumnName(tbl.DataSourceDefinitionRow.DataSourceName, Col.ColumnName) Is Nothing Then
						'Column does not exist in schema, so ignore it.
						FENSALIXCol.ForceColumnNotToBeSaved = True
					Else
						FENSALIXCol.ForceColumnNotToBeSaved = False
					End If
				Else
					'Don't take any notice of this column - always try to save a column that has no 'alternative'
					FENSALIXCol.ForceColumnNotToBeSaved = False
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' If a table has Alternative Columns (ie. columns that only get used if they exist on this server) in it - eg. SystemOwnerID,
	''' then we should ignore these columns when trying to save to tables where they don't exist.  This method will
	''' cycle through the given datatable any ignore any columns that don't exist in the database schema for this tbl.
	''' Note: Columns with alternative definitions can still be saved *IF* the column does exist on that server - this
	''' method ignores columns that do *NOT* exist on the server.
	''' </summary>
	''' <param name="tbl"></param>
	''' <param name="dbinfo"></param>
	''' <param name="TableName"></param>
	Public Sub IgnoreAnyColumnsThatDoNotExistInSchema(ByVal tbl As FENSALIXDataTable, ByVal dbinfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo, ByVal TableName As String)
		Dim schema As FENSALIXDatabaseSchemaDataSet = GetSchema(dbinfo, TableName, True)
		' GetSchema returns Nothing for non-zero provider types on a cache miss. In that case
		' every save flag is left as it was.
		If schema IsNot Nothing Then
			IgnoreAnyColumnsThatDoNotExistInSchema(tbl, schema)
		End If
	End Sub

#Region "Get Schema for Stored Procedure"

	Public Sub FillStoredProcedures(ByVal tbl As FENSALIXDatabaseSchemaDataSet.DBTablesDataTable, ByVal DbInfo As TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo)
		' ObjectName and IsView are added so the routine rows fit the DBTables table shape.
		Dim sql As String = "SELECT *, ROUTINE_NAME AS ObjectName, CAST(0 AS BIT) AS IsView FROM INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_TYPE = 'PROCEDURE' ORDER BY ROUTINE_NAME"
		Dim cmd = New FENSALIXDataCommandParameters(sql, CommandType.Text, "", Nothing)
		FENSALIXDatabaseSchemaLibrary.GetInstance().DataCommandLibrary.CommandExecuteFillDataTable(cmd, tbl, DbInfo, DbInfo)
	End Sub

	Public Function GetStoredProcedureParameters(ByVal StoredProcedureName As String, ByVal DatabaseName As String) As DataTable
		' Matching is on SPECIFIC_NAME only, without a schema name, and parameters come back
		' in declaration order.
		Dim sql As String = "SELECT * FROM INFORMATION_SCHEMA.PARAMETERS WHERE SPECIFIC_NAME=@SpecificName ORDER BY ORDINAL_POSITION"
		Dim cmd = New FENSALIXDataCommandParameters(sql, CommandType.Text, "", Nothing)
		cmd.AddParameter("@SpecificName", StoredProcedureName)
		Dim tbl = New DataTable


		Dim mainDB = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
		Dim selectedDB = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DatabaseName)
		' An unknown logical name falls back to the main system database instead of failing.
		If selectedDB Is Nothing Then selectedDB = mainDB
		FENSALIXDatabaseSchemaLibrary.GetInstance().DataCommandLibrary.CommandExecuteFillDataTable(cmd, tbl, selectedDB, selectedDB)
		Return tbl
	End Function


	''' <summary>
	''' This function will  "execute" the given stored procedure with the given parameters, and if successful the schema for the 
	''' DB column list will be returned!
	''' </summary>
	''' <param name="StoredProcedureName">Name of the stored procedure in the database (end-back stored procedure - not the DAL one)</param>
	''' <param name="DatabaseName">LogicalDatabaseName of the database to ask about the store procedure</param>
	''' <returns>FENSALIXDatabaseSchemaDataSet</returns>
	''' <remarks>
	''' Note that this function tries asking the database for schema info first, if that fails, then it runs a basic query
	''' </remarks>
	Public Function GetSchemaFromStoredProcedure(ByVal StoredProcedureName As String, ByVal DatabaseName As String) As FENSALIXDatabaseSchemaDataSet
		'First, try asking the database for the schema
		Dim DataSchema = GetSchemaFromStoredProcedure_AskDatabaseForSchema(StoredProcedureName, DatabaseName)


		' The order matters. Describing the procedure does not run it, and running it is only
		' attempted when describing gave no usable columns.
		If DataSchema Is Nothing Then
			'If that fails, then try running the stored procedure and building the schema from its result
			DataSchema = GetSchemaFromStoredProcedure_RunBasicQuery(StoredProcedureName, DatabaseName)
		End If
		Return DataSchema
	End Function

	''' <summary>
	''' Asks the database to describe the first result set of the given stored procedure and returns
	''' that column info as schema data.
	''' </summary>
	''' <param name="StoredProcedureName">Name of the stored procedure in the database (end-back stored procedure - not the DAL one)</param>
	''' <param name="DatabaseName">LogicalDatabaseName of the database to ask about the store procedure</param>
	''' <returns>FENSALIXDatabaseSchemaDataSet, or Nothing if the database could not describe the columns.</returns>
	Protected Friend Function GetSchemaFromStoredProcedure_AskDatabaseForSchema(ByVal StoredProcedureName As String, ByVal DatabaseName As String) As FENSALIXDatabaseSchemaDataSet
		'Look in the database for all the columns, data types of the return from the provided stored procedure

		Dim sql As String = "SELECT " & vbLf &
			 " 'StoredProcedure' As ObjectName,CAST(0 AS BIT) As IsView, [Name] As ColumnName, NULL As DefaultValue, max_length As MaxTextLength," & vbLf &
			 " CAST(1 AS BIT) As IsNullable,CAST(0 AS BIT) AS IsPK, CAST(0 AS BIT) AS IsIdentity," & vbLf &
			 " CAST (CASE CASE WHEN CHARINDEX('(',system_type_name,0) = 0 THEN system_type_name ELSE SUBSTRING(system_type_name,0,CHARINDEX('(',system_type_name,0)) END" & vbLf &
			 vbTab & "WHEN 'image' THEN 'System.Byte()' --image" & vbLf &
			 vbTab & "WHEN 'varbinary' THEN 'System.Byte()' --image" & vbLf &
			 vbTab & "WHEN 'binary' THEN 'System.Byte()' --image" & vbLf &
			 vbTab & "WHEN 'timestamp' THEN 'System.Byte()' --timestamp" & vbLf &
			 vbTab & "WHEN 'rowversion' THEN 'System.Byte()' --timestamp" & vbLf &
			 vbTab & "WHEN 'uniqueidentifier' THEN 'System.Guid' --uniqueidentifier" & vbLf &
			 vbTab & "WHEN 'tinyint' THEN 'System.Byte' --tinyint" & vbLf &
			 vbTab & "WHEN 'smallint' THEN 'System.Int16' --Short --smallint " & vbLf &
			 vbTab & "WHEN 'int' THEN 'System.Int32' --Integer --int" & vbLf &
			 vbTab & "WHEN 'bigint' THEN 'System.Int64' --Long --bigint" & vbLf &
			 vbTab & "WHEN 'smalldatetime' THEN 'System.DateTime' --Date --smalldatetime" & vbLf &
			 vbTab & "WHEN 'datetime' THEN 'System.DateTime' --Date --smalldatetime" & vbLf &
			 vbTab & "WHEN 'real' THEN 'System.Single' --real" & vbLf &
			 vbTab & "WHEN 'float' THEN 'System.Double' --float" & vbLf &
			 vbTab & "WHEN 'smallmoney' THEN 'System.Decimal' --money" & vbLf &
			 vbTab & "WHEN 'money' THEN 'System.Decimal' --money" & vbLf &
			 vbTab & "WHEN 'decimal' THEN 'System.Decimal' --money" & vbLf &
			 vbTab & "WHEN 'numeric' THEN 'System.Decimal' --money" & vbLf &
			 vbTab & "WHEN 'sql_variant' THEN 'System.Object' --sql_variant" & vbLf &
			 vbTab & "WHEN 'text' THEN 'System.String' ----text" & vbLf &
			 vbTab & "WHEN 'ntext' THEN 'System.String' ----text" & vbLf &
			 vbTab & "WHEN 'char' THEN 'System.String' --varchar" & vbLf &
			 vbTab & "WHEN 'nchar' THEN 'System.String' --varchar" & vbLf &
			 vbTab & "WHEN 'varchar' THEN 'System.String' --varchar" & vbLf &
			 vbTab & "WHEN 'nvarchar' THEN 'System.String' --varchar" & vbLf &
			 vbTab & "WHEN 'bit' THEN 'System.Boolean' --bit" & vbLf &
			 vbTab & "WHEN 'date' THEN 'System.DateTime'" & vbLf &
			 vbTab & "WHEN 'datetime2' THEN 'System.DateTime'" & vbLf &
			 vbTab & "WHEN 'time' THEN 'System.Timespan'" & vbLf &
			 vbTab & "WHEN 'datetimeoffset' THEN 'System.DateTimeOffset'" & vbLf &
			 vbTab & "WHEN 'xml' THEN 'System.String'" & vbLf &
			 vbTab & "ELSE ''" & vbLf &
			 vbTab & "END AS VARCHAR) AS CodeDataType," & vbLf &
			 " CAST(0 AS BIT) ShouldTrimText,NULL AS LookupName,NULL AS LookupPK," & vbLf &
			 " system_type_name As DBColumnType," & vbLf &
			 " column_ordinal" & vbLf &
		 "FROM sys.dm_exec_describe_first_result_set (@StoredProcedureName,NULL, 0) ;"

		' The SQL strips any length from system_type_name before mapping it, so 'nvarchar(50)'
		' becomes 'nvarchar' and maps to 'System.String'. Unmapped types get ''. max_length is
		' in bytes, so nvarchar(50) gives 100 and (max) gives -1. Every column is reported as
		' nullable, not a key and not an identity.
		Dim cmd = New FENSALIXDataCommandParameters(sql, CommandType.Text, "", Nothing)
		cmd.AddParameter("@StoredProcedureName", StoredProcedureName)
		Dim FirstResultSchema = FENSALIXObjectFactory.CreateObject(Of FENSALIXDatabaseSchemaDataSet)(Me)
		Dim table = FirstResultSchema.DBColumns
		Dim mainDB = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
		Dim selectedDB = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DatabaseName)
		If selectedDB Is Nothing Then selectedDB = mainDB
		FENSALIXDatabaseSchemaLibrary.GetInstance().DataCommandLibrary.CommandExecuteFillDataTable(cmd, table, selectedDB, selectedDB)

		'If the SQL returned nulls for the column being sniffed, then it cannot identify what 
		'columns are being returned - so we fallback to guessing the DB schema by running the
		'query and guessing from the data.
		If table.Count >= 1 AndAlso FENSALIXBlankLibrary.IsBlank(table.Select.FirstOrDefault()("ColumnName")) Then
			Return Nothing
		End If

		' The table row is added only after the blank check, so an early Nothing leaves no
		' partly built schema behind.
		FirstResultSchema.DBTables.AddDBTablesRow(StoredProcedureName)

		Return FirstResultSchema
	End Function

	''' <summary>
	''' Runs the given stored procedure with empty parameters and puts a schema together using the column
	''' info returned from it.
	''' </summary>
	''' <param name="StoredProcedureName">Name of the stored procedure in the database (end-back stored procedure - not the DAL one)</param>
	''' <param name="DatabaseName">LogicalDatabaseName of the database to ask about the store procedure</param>
	''' <returns>FENSALIXDatabaseSchemaDataSet, or Nothing if the stored procedure could not be run.</returns>
	Protected Friend Function GetSchemaFromStoredProcedure_RunBasicQuery(ByVal StoredProcedureName As String, ByVal DatabaseName As String) As FENSALIXDatabaseSchemaDataSet
		Try
			Dim ParamTable As DataTable = GetStoredProcedureParameters(StoredProcedureName, DatabaseName)
			Dim params = New List(Of FENSALIXDataCommandParameters.FENSALIXDataCommandParameter)
			For Each ParamDr As DataRow In ParamTable.Select.OrderBy(Function(r) CInt(r("ORDINAL_POSITION")))
				Dim ParamName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ParamDr("PARAMETER_NAME"), "@", "")
				' Every parameter is sent as an input with no value, in ordinal order. The
				' procedure really executes, so any work it does, such as writes, happens on
				' the chosen database.
				params.Add(New FENSALIXDataCommandParameters.FENSALIXDataCommandParameter(ParamName, Nothing, DataAccess.ParameterDirection.Input))
			Next

			Dim cmd = New FENSALIXDataCommandParameters(StoredProcedureName, CommandType.StoredProcedure, StoredProcedureName, Nothing)
			cmd.Parameters = params.ToArray
			Dim tbl = New FENSALIXAdHocDataTable
			Dim mainDB As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
			Dim userDB As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DatabaseName)
			If userDB Is Nothing Then userDB = mainDB
			FENSALIXDatabaseSchemaLibrary.GetInstance().DataCommandLibrary.CommandExecuteFillDataTable(cmd, tbl, userDB, userDB)
			tbl.InferMissingMetaData()


			Dim schema = FENSALIXObjectFactory.CreateObject(Of FENSALIXDatabaseSchemaDataSet)(Me)
			'Ensure that we have the column_ordinal column
			If Not schema.DBColumns.Columns.Contains("column_ordinal") Then
				schema.DBColumns.Columns.Add("column_ordinal", GetType(Short))
			End If

			For ColumnIndex As Integer = 0 To tbl.Columns.Count - 1
				Dim col = tbl.Columns(ColumnIndex)
				Dim drwCol = schema.DBColumns.NewDBColumnsRow
				drwCol.ObjectName = "StoredProcedure"
				drwCol.IsView = False
				drwCol.ColumnName = col.ColumnName
				drwCol.CodeDataType = col.DataType.ToString
				drwCol.IsNullable = True
				drwCol.IsPK = False
				drwCol.ShouldTrimText = False
				drwCol.IsIdentity = False
				' Ordinals are 1-based to match column_ordinal from the describe query, so the
				' first column (index 0) gets 1.
				drwCol("column_ordinal") = ColumnIndex + 1
				schema.DBColumns.AddDBColumnsRow(drwCol)
			Next
			schema.DBTables.AddDBTablesRow(StoredProcedureName)

			Return schema
		Catch ex As Exception
			Return Nothing
		End Try

	End Function

#End Region

End Class
