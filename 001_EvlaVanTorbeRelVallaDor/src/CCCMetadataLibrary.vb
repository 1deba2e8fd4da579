#Region "Imports"

Imports System.IO
Imports System.Reflection
Imports System.Text
Imports CCC.SearchExpressions

Imports CCC
Imports CCC.CCCMetaData
Imports CCC.Data.DataAccess
Imports CCC.Metrics.Metric
Imports CCC.Personalization
Imports EvlaVan.TorbeRel.BusinessRules
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

#End Region

''' <summary>
''' Keeps data source metadata in step with the database schema, and loads, saves, serializes
''' and deletes data source definitions.
''' </summary>
Public Class CCCMetaDataLibrary
	Inherits CCCbaseDataLibrary(Of CCCMetaDataLibrary)

	''' <summary>
	''' This cache is shared by all instances and filled by GetMetaDataSchema.
	''' </summary>
	Private Shared m_metadataschemas As New Dictionary(Of CCCDatabaseConnectInfo, CCCDatabaseSchemaDataSet)

#Region "Constructors"

	''' <summary>
	''' This constructor passes False for UseAsLocalInstance.
	''' </summary>
	Public Sub New()
		MyBase.New(False)
	End Sub

	Public Sub New(ByVal UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)
	End Sub

#End Region

#Region "Public Functions - Data Definitions"

#Region "Public Functions - Data Sources"

#Region "Update Data Source using behavision of looking up Meta Data in the current database"

#Region "public UpdateDataSourceColumns"

	''' <summary>
	''' 
	''' </summary>
	''' <param name="DataSourceRow"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function UpdateDataSourceColumns(ByVal DataSourceRow As CCC_DataSourceRow) As String

		Dim schema As CCCDatabaseSchemaDataSet = Nothing

		' Standard objects are read from their database, SQL text is parsed for its columns,
		' and other types are read through OLE DB only when that feature is enabled.
		If DataSourceRow.DataSourceObjectTypeForRow = DataSourceObjectType.Standard Then

			Dim info As CCCDatabaseConnectInfo = CCC_DatabaseDataTable.GetDBInfo(DataSourceRow.DatabaseName, False, Nothing)
			schema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchema(info, DataSourceRow.DataSourceName, False)
		ElseIf DataSourceRow.DataSourceObjectTypeForRow = DataSourceObjectType.SQLText Then
			schema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchemaFromSQLText(DataSourceRow.SQLText, DataSourceRow.DataSourceName)
		ElseIf CCCFeatures.AllowOLEDBDataSources = True Then

			schema = CCCDataSourceDataSet.GetSchemaForOLEDBDataSource(CCCDataSourceDataSet.CreateOLEDBConnectionType(DataSourceRow.DataSourceObjectTypeForRow, DataSourceRow.OLEDBFilePath, DataSourceRow.OLEDBPassword), DataSourceRow)
		Else
			' This returns Nothing, not an empty string, when no schema source applies.
			' Callers must allow for it.
			Return Nothing
		End If

		' All update kinds are on. Detailed advanced info is not reloaded.
		Return UpdateDataSourceColumns(DataSourceRow, schema, True, True, True, True, True, True, True, True, True, True, False).ToString()

	End Function

	''' <summary>
	''' If user chooses to use the current DS Column setup instead of the DB setup, then
	''' this routine is used to examine columnsminr DS Columns while comparing them to
	''' the DBColumns.  It then updates the DS Columns with the correct information that it
	''' finds
	''' </summary>
	''' <param name="DataSourceRow"></param>
	''' <param name="schemaMain"></param>
	''' <returns></returns>
	Public Shared Function UpdateDataSourceColumns(ByVal DataSourceRow As CCC_DataSourceRow, ByVal schemaMain As CCCDatabaseSchemaDataSet) As String
		Return UpdateDataSourceColumns(DataSourceRow, schemaMain, True, True, True, True, True, True, True, True, True, True, False).ToString()
	End Function

	''' <summary>
	'''
	''' </summary>
	''' <param name="DataSourceRow"></param>
	''' <param name="schemaMain"></param>
	''' <param name="UpdateDataTypes"></param>
	''' <param name="UpdateMaxTextLength"></param>
	''' <param name="UpdateIsPK"></param>
	''' <param name="UpdateIsAutonumber"></param>
	''' <param name="UpdateIsDbRequired"></param>
	''' <param name="UpdateDateTimeOptions"></param>
	''' <param name="UpdateCaption"></param>
	''' <param name="UpdateLookups"></param>
	''' <param name="UpdateShouldTruncateText"></param>
	''' <param name="UpdateIsDescriptionColumn"></param>
	''' <param name="LoadDetailedAdvancedInfo">
	''' If set to TRUE then the schema will be passed as an empty schema.  This will force the fillSchema
	''' function to actually query the database again to find any updated schema information so that
	''' for stored procedures and views we can load the proper wrapped sp to find the schema layout
	''' </param>
	''' <returns></returns>
	Public Shared Function UpdateDataSourceColumns(ByVal DataSourceRow As CCC_DataSourceRow, ByVal schemaMain As CCCDatabaseSchemaDataSet, ByVal UpdateDataTypes As Boolean, ByVal UpdateMaxTextLength As Boolean, ByVal UpdateIsPK As Boolean, ByVal UpdateIsAutonumber As Boolean, ByVal UpdateIsDbRequired As Boolean, ByVal UpdateDateTimeOptions As Boolean, ByVal UpdateCaption As Boolean, ByVal UpdateLookups As Boolean, ByVal UpdateShouldTruncateText As Boolean, ByVal UpdateIsDescriptionColumn As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean) As CCCDataSourceChangeList

		Dim dsds As CCCDataSourceDataSetEditable = TryCast(DataSourceRow.Table.DataSet, CCCDataSourceDataSetEditable)
		Dim lstChanges As New CCCDataSourceChangeList

		' A row that is not in an editable data source dataset gives an empty change list and
		' no updates.
		If dsds Is Nothing = False Then
			' An empty schema makes no changes and returns a single message, so columns are
			' never deleted just because the lookup found nothing.
			If schemaMain.DBTables.Count = 0 Then
				lstChanges.Add(DataSourceRow, "Could not update data source data (No information found in database)")
				Return lstChanges
			Else
				Dim tDS = dsds.DataSource
				Dim tDSC As CCC_DataSource_ColumnDataTable = dsds.Columns

				UpdateDataSourceColumns(DataSourceRow, tDSC, lstChanges, schemaMain, True, True, UpdateDataTypes, UpdateMaxTextLength, UpdateIsPK, UpdateIsAutonumber, UpdateIsDbRequired, UpdateDateTimeOptions, UpdateCaption, UpdateLookups, UpdateShouldTruncateText, UpdateIsDescriptionColumn, LoadDetailedAdvancedInfo)
			End If

			Return lstChanges
		End If

		Return lstChanges

	End Function
#End Region

#Region "Helper Functions"
	Public Shared Sub UpdateDataSourceColumns(ByVal rowDS As CCC_DataSourceRow, ByVal tDSC As CCC_DataSource_ColumnDataTable, ByVal lstChanges As CCCDataSourceChangeList, ByVal schemaMain As CCCDatabaseSchemaDataSet, ByVal PerformUpdates As Boolean, ByVal AddNewColumns As Boolean, ByVal UpdateDataTypes As Boolean, ByVal UpdateMaxTextLength As Boolean, ByVal UpdateIsPK As Boolean, ByVal UpdateIsAutonumber As Boolean, ByVal UpdateIsDbRequired As Boolean, ByVal UpdateDateTimeOptions As Boolean, ByVal UpdateCaption As Boolean, ByVal UpdateLookups As Boolean, ByVal UpdateShouldTruncateText As Boolean, ByVal UpdateIsDescriptionColumn As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean)

		Dim tDS = rowDS.Table

		' ------------------------------------------------------------------------------
		' Fill an array list with the unique tables to query from the database
		' ------------------------------------------------------------------------------
		Dim tmp = From r In tDSC.Select Where r.DataSourceID.GetValueOrDefault() = rowDS.DataSourceID.GetValueOrDefault()

		' ------------------------------------------------------------------------------
		' Create our empty dbstructures because we don't need to keep them
		' ------------------------------------------------------------------------------
		Dim schema As New CCCDatabaseSchemaDataSet

		Dim UniqueTableList As New List(Of String)
		' Only linked database columns with a linked table name add a table to query.
		For Each DSCRow As CCC_DataSource_ColumnRow In tmp

			' Keys are lowercased and prefixed with the database name when there is one, so
			' 'Sales.Orders' and 'sales.orders' are queried once.
			If DSCRow.ColumnType = ColumnType.LinkedColumn AndAlso Len(DSCRow.LinkLinkedTable) > 0 Then
				Dim TableName As String = DSCRow.LinkLinkedTable.ToLower()
				If Len(DSCRow.LinkDatabaseName) > 0 Then
					TableName = DSCRow.LinkDatabaseName.ToLower() & "." & TableName
				End If

				' ------------------------------------------------------------------------------
				' If we've already added the table, then ignore, otherwise add
				' ------------------------------------------------------------------------------
				If UniqueTableList.Contains(TableName) = False Then
					UniqueTableList.Add(TableName)
				End If
			End If
		Next

		' ------------------------------------------------------------------------------
		' For each table, go find all the matching columns because if we JOIN them
		' in a large sql statement, then we are not going to get as accurate of a
		' view as we need to look at OLD Captions and the like
		' ------------------------------------------------------------------------------
		For Each TableName As String In UniqueTableList

			Dim info As CCCDatabaseConnectInfo = Nothing
			Dim objectname As String

			' A name starting with '(' is used whole even if it contains a dot. Otherwise the
			' first segment picks the database and the second the object. For example,
			' 'sales.orders' looks up 'orders' in the 'sales' connection.
			If TableName.Trim().StartsWith("(") = False AndAlso TableName.Contains(".") Then
				objectname = TableName.Split("."c)(1)
				info = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(TableName.Split("."c)(0))
			Else
				objectname = TableName

				' A name with no database part is looked up in the data source's own
				' connection when it has one, and otherwise in the main system database.
				Dim rowDS_Code As DataSourceAndCodeRow = TryCast(rowDS, DataSourceAndCodeRow)
				If rowDS_Code IsNot Nothing Then
					info = rowDS_Code.DBInfo
				End If

				If info Is Nothing Then
					info = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
				End If
			End If

			' A fresh dataset per table makes the column count above reflect only this table.
			' The merge then gathers all linked tables into one schema.
			Dim schemaMore As New CCCDatabaseSchemaDataSet

			CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBTable(schemaMore.DBTables, objectname, info, True)
			CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBColumns(schemaMore.DBColumns, objectname, info, True, LoadDetailedAdvancedInfo)
			' Nothing was found outside the main system database, so the same object name is
			' tried again there. A miss in the main database itself is not retried.
			If info IsNot CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo AndAlso schemaMore.DBColumns.Count = 0 Then
				' ----------------------------------------------------------------------------------------------
				' Not found there, so attempt to find the table requested in the main system database
				' ----------------------------------------------------------------------------------------------
				info = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo

				CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBTable(schemaMore.DBTables, objectname, info, True)
				CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBColumns(schemaMore.DBColumns, objectname, info, True, LoadDetailedAdvancedInfo)
			End If

			' The merge gathers the columns of every linked table into one schema.
			schema.Merge(schemaMore)
		Next

		' ------------------------------------------------------------------------------
		' Loop through the columns and merge into different lists that we can override
		' ------------------------------------------------------------------------------
		Dim lstSchemaMain As New List(Of CCCDatabaseSchemaDataSet.DBColumnsRow)
		' ------------------------------------------------------------------------------
		' Ticket 12593 - Joining two data sources from the same database causes a
		' Sub-Query to occur. - (Owner: All) [Read Only]
		' We could be referring to the same table with different name - so tenantid
		' columns are left out of the schema lists.
		' ------------------------------------------------------------------------------
		For Each colMain As CCCDatabaseSchemaDataSet.DBColumnsRow In schemaMain.DBColumns
			' The match is case-insensitive. tenantid columns in any case are never added or
			' matched below.
			If colMain.ColumnName.ToLower() = "tenantid" Then
				Continue For
			End If
			lstSchemaMain.Add(colMain)
		Next

		Dim lstSchemaOther As New List(Of CCCDatabaseSchemaDataSet.DBColumnsRow)
		' ------------------------------------------------------------------------------
		' Ticket 12593 - Joining two data sources from the same database causes a
		' Sub-Query to occur. - (Owner: All) [Read Only]
		' We could be referring to the same table with different name - so tenantid
		' columns are left out of the schema lists.
		' ------------------------------------------------------------------------------
		For Each rowOther As CCCDatabaseSchemaDataSet.DBColumnsRow In schema.DBColumns
			If rowOther.ColumnName.ToLower() = "tenantid" Then
				Continue For
			End If
			lstSchemaOther.Add(rowOther)
		Next
		UpdateDataSourceColumns(rowDS, tDSC, lstChanges, lstSchemaMain, lstSchemaOther, PerformUpdates, AddNewColumns, UpdateDataTypes, UpdateMaxTextLength, UpdateIsPK, UpdateIsAutonumber, UpdateIsDbRequired, UpdateDateTimeOptions, UpdateCaption, UpdateLookups, UpdateShouldTruncateText, UpdateIsDescriptionColumn, LoadDetailedAdvancedInfo)
	End Sub

	Public Shared Sub UpdateDataSourceColumns(ByVal rowDS As CCC_DataSourceRow, ByVal tDSC As CCC_DataSource_ColumnDataTable, ByVal lstChanges As CCCDataSourceChangeList, ByVal lstSchemaMain As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal lstSchemaOther As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal PerformUpdates As Boolean, ByVal AddNewColumns As Boolean, ByVal UpdateDataTypes As Boolean, ByVal UpdateMaxTextLength As Boolean, ByVal UpdateIsPK As Boolean, ByVal UpdateIsAutonumber As Boolean, ByVal UpdateIsDbRequired As Boolean, ByVal UpdateDateTimeOptions As Boolean, ByVal UpdateCaption As Boolean, ByVal UpdateLookups As Boolean, ByVal UpdateShouldTruncateText As Boolean, ByVal UpdateIsDescriptionColumn As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean)

		Dim tDS = rowDS.Table

		' ------------------------------------------------------------------------------
		' For each columns currently in the data source
		' ------------------------------------------------------------------------------
		Dim tmp = From r In tDSC.Select Where r.DataSourceID.GetValueOrDefault() = rowDS.DataSourceID.GetValueOrDefault()
		Dim rowsDSC As CCC_DataSource_ColumnRow() = tmp.ToArray()

		If AddNewColumns = True Then
			' ------------------------------------------------------------------------------
			' Look for any columns in the database that do NOT exist in the data source
			' ------------------------------------------------------------------------------

			' ------------------------------------------------------------------------------
			' ScrewDriver CCCG10-196 Join conditions do not save on data source after
			' being applied and OK clicked. - (Owner: All)
			' When loading a meta-data table - if object name does NOT equal the current
			' data source name - then do NOT include it
			' ------------------------------------------------------------------------------
			For Each col As CCCDatabaseSchemaDataSet.DBColumnsRow In lstSchemaMain _
			.Where(Function(r) (rowDS.DataSourceObjectType.GetValueOrDefault <> DataSourceObjectType.Standard OrElse r.ObjectName = rowDS.DataSourceName))

				' '__' columns are never added as data source columns of their own. For
				' example, '__Amount' only marks an existing column 'Amount' with
				' HasLocalCopyOfValue. If no 'Amount' column exists, nothing happens.
				If col.ColumnName.StartsWith("__") Then

					' ------------------------------------------------------------------------------
					' A column starting with '__' holds a local copy of the column with the same name
					' ------------------------------------------------------------------------------
					Dim localColumnName As String = col.ColumnName.Substring(2)
					Dim rowLocal As CCC_DataSource_ColumnRow = rowsDSC.Where(Function(r) (rowDS.DataSourceObjectType.GetValueOrDefault <> DataSourceObjectType.Standard OrElse col.ObjectName = r.DataSourceName) AndAlso r.DataSourceColumnName = localColumnName).FirstOrDefault()
					If rowLocal IsNot Nothing Then
						If Not rowLocal.HasLocalCopyOfValue Then
							rowLocal.HasLocalCopyOfValue = True
							lstChanges.Add(rowDS, "Updated Columns: " & String.Format("Marked column '{0}' as having another column that is used as a Local Copy of that column. (Same name but starting with '__')" & vbNewLine, localColumnName))
						End If
					End If

				ElseIf rowsDSC.Where(Function(r) (rowDS.DataSourceObjectType.GetValueOrDefault <> DataSourceObjectType.Standard OrElse col.ObjectName = r.DataSourceName) AndAlso r.DataSourceColumnName = col.ColumnName).FirstOrDefault() Is Nothing Then

					' A column is added only when no data source column has the same name for
					' the same object. An existing column is never added twice.
					UpdateDataSourceColumns_AddNew(rowDS, tDSC, col, lstChanges, lstSchemaMain, lstSchemaOther, PerformUpdates, UpdateDataTypes, UpdateMaxTextLength, UpdateIsPK, UpdateIsAutonumber, UpdateIsDbRequired, UpdateDateTimeOptions, UpdateCaption, UpdateLookups, UpdateShouldTruncateText, UpdateIsDescriptionColumn, LoadDetailedAdvancedInfo)
				End If
			Next
		End If

		' ------------------------------------------------------------------------------
		' Loop through each column in the Data Source Columns to update them
		' based on the latest schema information
		' ------------------------------------------------------------------------------
		For Each dsColumn As CCC_DataSource_ColumnRow In rowsDSC.OrderBy(Function(r) r.DataSourceColumnName)
			UpdateDataSourceColumns_Update(rowDS, rowsDSC, lstChanges, lstSchemaMain, lstSchemaOther, PerformUpdates, dsColumn, UpdateDataTypes, UpdateMaxTextLength, UpdateIsPK, UpdateIsAutonumber, UpdateIsDbRequired, UpdateDateTimeOptions, UpdateCaption, UpdateLookups, UpdateShouldTruncateText, UpdateIsDescriptionColumn, LoadDetailedAdvancedInfo)
		Next
	End Sub

	Public Shared Sub UpdateDataSourceColumns_AddNew(ByVal rowDS As CCC_DataSourceRow, ByVal tDSC As CCC_DataSource_ColumnDataTable, ByVal col As CCCDatabaseSchemaDataSet.DBColumnsRow, ByVal lstChanges As CCCDataSourceChangeList, ByVal lstSchemaMain As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal lstSchemaOther As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal PerformUpdates As Boolean, ByVal UpdateDataTypes As Boolean, ByVal UpdateMaxTextLength As Boolean, ByVal UpdateIsPK As Boolean, ByVal UpdateIsAutonumber As Boolean, ByVal UpdateIsDbRequired As Boolean, ByVal UpdateDateTimeOptions As Boolean, ByVal UpdateCaption As Boolean, ByVal UpdateLookups As Boolean, ByVal UpdateShouldTruncateText As Boolean, ByVal UpdateIsDescriptionColumn As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean)

		If PerformUpdates = True Then
			Dim rowNewDSC As CCC_DataSource_ColumnRow = tDSC.NewRow()
			rowNewDSC.DataSourceColumnName = col.ColumnName
			rowNewDSC.CodeDataType = col.CodeDataType
			rowNewDSC.ColumnType = ColumnType.DBColumn
			rowNewDSC.Caption = CCCFieldLibrary.ChangeDBColumnNameToCaption(col.ColumnName)
			' For example, caption 'Customer ID' gives the alternative caption 'Customer'. The
			' test ignores case.
			If rowNewDSC.Caption.EndsWith(" ID", StringComparison.OrdinalIgnoreCase) = True Then
				rowNewDSC.AlternativeCaption = rowNewDSC.Caption.Substring(0, rowNewDSC.Caption.Length - 3)
			End If
			rowNewDSC.DataSourceColumnID = Guid.NewGuid()
			' DataSourceID.Value throws if the data source row has no ID yet, so the data
			' source must have an ID before columns are added.
			rowNewDSC.DataSourceID = rowDS.DataSourceID.Value
			rowNewDSC.DataSourceName = rowDS.DataSourceName
			rowNewDSC.DBIsRequired = Not col.IsNullable
			rowNewDSC.IsAutonumber = col.IsIdentity
			rowNewDSC.IsPrimaryKey = col.IsPK

			' Identity columns and primary keys whose code type ends in "guid", such as
			' System.Guid, start hidden. All other new columns start visible.
			If col.IsIdentity OrElse (col.IsPK = True AndAlso col.CodeDataType.ToLower().EndsWith("guid")) Then
				' Primary Keys and Identity fields are typically hidden
				rowNewDSC.IsVisible = False
			Else
				rowNewDSC.IsVisible = True
			End If

			rowNewDSC.IsDescriptionColumn = False
			rowNewDSC.ShouldShowByDefault = False
			rowNewDSC.ShouldTruncateText = col.ShouldTrimText

			tDSC.AddRow(rowNewDSC)

			Dim changes As New CCCDataSourceChangeList()

			' The change list is thrown away, so only the "Added new column" entry below is
			' reported. The single-row array means the description-column count sees only this
			' new row.
			UpdateDataSourceColumns_Update(rowDS, New CCC_DataSource_ColumnRow() {rowNewDSC}, changes, lstSchemaMain, lstSchemaOther, PerformUpdates, rowNewDSC, UpdateDataTypes, UpdateMaxTextLength, UpdateIsPK, UpdateIsAutonumber, UpdateIsDbRequired, UpdateDateTimeOptions, UpdateCaption, UpdateLookups, UpdateShouldTruncateText, UpdateIsDescriptionColumn, LoadDetailedAdvancedInfo)
		End If

		' This is logged even when PerformUpdates is False, so a preview reports the column
		' that would be added.
		lstChanges.Add(rowDS, "Add New Columns: " & String.Format("Added new column '{0}'" & vbNewLine, col.ColumnName))

	End Sub

	Public Shared Sub UpdateDataSourceColumns_Update(ByVal rowDS As CCC_DataSourceRow, ByVal rowsDSC As CCC_DataSource_ColumnRow(), ByVal lstChanges As CCCDataSourceChangeList, ByVal lstSchemaMain As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal lstSchemaOther As IEnumerable(Of CCCDatabaseSchemaDataSet.DBColumnsRow), ByVal PerformUpdates As Boolean, ByVal dsColumn As CCC_DataSource_ColumnRow, ByVal UpdateDataTypes As Boolean, ByVal UpdateMaxTextLength As Boolean, ByVal UpdateIsPK As Boolean, ByVal UpdateIsAutonumber As Boolean, ByVal UpdateIsDbRequired As Boolean, ByVal UpdateDateTimeOptions As Boolean, ByVal UpdateCaption As Boolean, ByVal UpdateLookups As Boolean, ByVal UpdateShouldTruncateText As Boolean, ByVal UpdateIsDescriptionColumn As Boolean, ByVal LoadDetailedAdvancedInfo As Boolean)

		' ------------------------------------------------------------------------------
		' This is used to determine whether or not a short circuit evaluated function
		' down below is evaluating columns that were changed because the table did not
		' match DS Table entry or had a different column entry
		' ------------------------------------------------------------------------------
		Dim PerformStandardUpdates As Boolean = True

		' ------------------------------------------------------------------------------
		' Find the schema column in the proper schema
		' ------------------------------------------------------------------------------
		Dim colSchemaMain As CCCDatabaseSchemaDataSet.DBColumnsRow = (From r In lstSchemaMain Where (rowDS.DataSourceObjectType.GetValueOrDefault <> DataSourceObjectType.Standard OrElse r.ObjectName = rowDS.DataSourceName) AndAlso r.ColumnName = dsColumn.DataSourceColumnName).FirstOrDefault()

		' ------------------------------------------------------------------------------
		' Find the column in the other schema first to see if matching table exists there
		' ------------------------------------------------------------------------------
		If colSchemaMain Is Nothing Then

			' ------------------------------------------------------------------------------
			' If we don't find the column, then either delete it
			' ------------------------------------------------------------------------------
			If dsColumn.ColumnType = ColumnType.DBColumn Then
				' Only plain database columns are removed when their schema column is gone.
				' Linked columns fall through to the linked lookup, and other column types are
				' left untouched. The change is logged even when PerformUpdates is False, so a
				' preview lists it too.
				lstChanges.Add(rowDS, String.Format("Deleted Column: '{0}'" & vbNewLine, dsColumn.DataSourceColumnName))
				If PerformUpdates = True Then
					dsColumn.Delete()
				End If
				colSchemaMain = Nothing
			ElseIf dsColumn.ColumnType = ColumnType.LinkedColumn Then


				' A linked column is matched against the linked table's schema, not the data
				' source's own object. The required, primary key and autonumber flags are
				' therefore not taken from it, because they describe a different table.
				PerformStandardUpdates = False
				' The match ignores case on both the linked column name and LinkLinkedTable.
				' The first match in the merged linked schemas wins.
				colSchemaMain = (From col In lstSchemaOther Where String.Equals(col.ColumnName, dsColumn.LinkColumnToUseFromLinkedTable, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(col.ObjectName, dsColumn.LinkLinkedTable, StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
			End If

			'I think the reason we have a DS but no meta data is because the
			' - user can enter anything for TSQL and you'd not know to update it
			' - the table was deleted (not sure how DB objects are deleted!)
			' - i think a very early customer was interested as they needed to track down
			'		orphaned DS's and wanted a way to clean them up (years ago on this)
			' the problem is our utility form never updates the links so i found some inconsistencies as expected
		End If

		If colSchemaMain IsNot Nothing Then

			' ------------------------------------------------------------------------------
			' If we found the column, then make sure we make corrections in the DSC information if needed
			' ------------------------------------------------------------------------------
			Dim rowUpdateDSC As CCC_DataSource_ColumnRow = dsColumn

			If UpdateDataTypes = True Then

				' ------------------------------------------------------------------------------
				' Update the code data type if our schema does not agree
				' ------------------------------------------------------------------------------
				Dim oldCodeDataType As String = dsColumn.CodeDataType
				If String.Equals(oldCodeDataType, colSchemaMain.CodeDataType, StringComparison.OrdinalIgnoreCase) = False Then
					If PerformUpdates = True Then
						dsColumn.CodeDataType = colSchemaMain.CodeDataType
					End If
					lstChanges.Add(rowDS, "Update Data Types: " & String.Format("Changed column data type for column '{0}' from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.DataSourceColumnName, oldCodeDataType, colSchemaMain.CodeDataType))
				End If
			End If

			' ------------------------------------------------------------------------------
			' Screwdriver CCCG10-28 Meta Data Options - (Owner: All)
			' For String Type fields, Looks for case when column is a (n)varchar / (n)char 
			' data type in the database and it is not flagged on the data source as
			' such.
			' ------------------------------------------------------------------------------
			If colSchemaMain.IsNull("DBColumnType") = False AndAlso String.Equals("System.String", colSchemaMain.CodeDataType, StringComparison.OrdinalIgnoreCase) = True Then
				If String.Equals(colSchemaMain.DBColumnType, "nvarchar", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(colSchemaMain.DBColumnType, "nchar", StringComparison.OrdinalIgnoreCase) Then
					If dsColumn.IsUnicodeString = False Then
						If PerformUpdates = True Then
							dsColumn.IsUnicodeString = True
						End If
						lstChanges.Add(rowDS, "Update String Type: Changed column '" & rowUpdateDSC.DataSourceColumnName & " to flag string as a UNICODE string. So being held as an 'nvarchar' or 'nchar' data type in the database." & vbNewLine)
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Ticket 14810 Temp - Metadata utility does not update captions. - (Owner: All)
			' Update the caption when requested or when the column has no caption yet
			' ------------------------------------------------------------------------------
			If UpdateCaption = True OrElse Len(rowUpdateDSC.Caption) = 0 Then
				Dim NewCaption As String = CCCFieldLibrary.ChangeDBColumnNameToCaption(rowUpdateDSC.DataSourceColumnName)
				If rowUpdateDSC.Caption <> NewCaption Then

					If PerformUpdates = True Then
						rowUpdateDSC.Caption = NewCaption
					End If

					lstChanges.Add(rowDS, "Update Caption: " & String.Format("Set caption to '{0}' for column '{1}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.DataSourceColumnName))

				End If
			End If

			If UpdateDataTypes = True Then

				' ------------------------------------------------------------------------------
				' Update the DB Column Type if our schema does not agree
				' ------------------------------------------------------------------------------
				Dim FromDBColumnType As String = dsColumn.DBColumnType

				' The DB column type is copied only when the schema type contains the
				' lowercase text "date", such as "date" or "datetime". Other type differences
				' are logged nowhere and left alone.
				If colSchemaMain.IsNull("DBColumnType") = False AndAlso String.Equals(FromDBColumnType, colSchemaMain.DBColumnType, StringComparison.OrdinalIgnoreCase) = False AndAlso colSchemaMain.DBColumnType.Contains("date") = True Then
					If PerformUpdates = True Then
						dsColumn.DBColumnType = colSchemaMain.DBColumnType
					End If
					lstChanges.Add(rowDS, "Update Data Types: " & String.Format("Changed column DBColumnType for column '{0}' from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.DataSourceColumnName, FromDBColumnType, colSchemaMain.DBColumnType))
				End If
			End If

			' ------------------------------------------------------------------------------
			' Only update the DateTimeOptions if BOTH the datasetschema has it and the
			' user's meta data does not match.  If we assume that it matches type, then
			' we don't want to mess with fields that are not type of time or date like
			' some of the older meta data system created fields
			' ------------------------------------------------------------------------------
			If UpdateDataTypes = True OrElse UpdateDateTimeOptions = True Then
				If colSchemaMain.IsNull("DBColumnType") = False Then

					' ------------------------------------------------------------------------------
					' DB is a date, so make DS a date (if DS is not a date selection)
					' ------------------------------------------------------------------------------
					If colSchemaMain.DBColumnType = "date" Then
						If rowUpdateDSC.DateTimeOptions Is Nothing Then
							If PerformUpdates = True Then
								rowUpdateDSC.DateTimeOptions = DateTimeOptions.DateOnly
							End If
							lstChanges.Add(rowDS, "Update Date Time Options: " & String.Format("Changed column '{0}' DateTimeOptions to '{1}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.DateTimeOptions))
						End If
					End If

					' ------------------------------------------------------------------------------
					' DB is a time, so make DS a time
					' ------------------------------------------------------------------------------
					If colSchemaMain.DBColumnType = "time" Then
						If rowUpdateDSC.DateTimeOptions Is Nothing Then
							If PerformUpdates = True Then
								rowUpdateDSC.DateTimeOptions = DateTimeOptions.TimeOnly
							End If
							lstChanges.Add(rowDS, "Update Date Time Options: " & String.Format("Changed column '{0}' DateTimeOptions to '{1}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.DateTimeOptions))
						End If
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Ticket 14810 Temp - Metadata utility does not update captions. - (Owner: All)
			' For Date Fields - work out the options from the column name and update them
			' if they differ and we are updating options
			' ------------------------------------------------------------------------------
			If UpdateDateTimeOptions = True AndAlso String.Equals(colSchemaMain.CodeDataType, "System.DateTime", StringComparison.OrdinalIgnoreCase) Then
				Dim newDateTimeOptions As DateTimeOptions

				' ------------------------------------------------------------------------------
				' Time as its own column - handle when field is just a time
				' ------------------------------------------------------------------------------
				If rowUpdateDSC.DataSourceColumnName.ToLower().EndsWith("time") = True AndAlso rowUpdateDSC.DataSourceColumnName.ToLower().Contains("date") = False Then
					newDateTimeOptions = DateTimeOptions.TimeOnly

				ElseIf String.Compare(rowUpdateDSC.DataSourceColumnName, "createddate", StringComparison.OrdinalIgnoreCase) = 0 OrElse String.Compare(rowUpdateDSC.DataSourceColumnName, "modifieddate", StringComparison.OrdinalIgnoreCase) = 0 Then
					newDateTimeOptions = DateTimeOptions.DateAndTime
				Else

					' ------------------------------------------------------------------------------
					' Date as its own column - handle when field is just a date
					' ------------------------------------------------------------------------------
					If rowUpdateDSC.DataSourceColumnName.ToLower().EndsWith("date") = True AndAlso rowUpdateDSC.DataSourceColumnName.ToLower().Contains("time") = False Then
						newDateTimeOptions = DateTimeOptions.DateOnly
					Else
						newDateTimeOptions = DateTimeOptions.DateAndTime
					End If
				End If

				' ------------------------------------------------------------------------------
				' CCCG10-457 Utility: Applying Label Definitions to All
				' also Screwdriver CCCG10-123 Diagnostic Utility - Meta Data - Options: Adding New
				' Columns for On DS Screen - (Owner: All)
				' Only apply update if options is NOT already set to it.
				' ------------------------------------------------------------------------------
				If rowUpdateDSC.DateTimeOptions Is Nothing OrElse rowUpdateDSC.DateTimeOptions.Value <> newDateTimeOptions Then
					If PerformUpdates = True Then
						rowUpdateDSC.DateTimeOptions = newDateTimeOptions
					End If

					lstChanges.Add(rowDS, "Update Date Time Options: " & String.Format("Changed column '{0}' DateTimeOptions to '{1}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.DateTimeOptions))
				End If

			End If

			' ------------------------------------------------------------------------------
			' Only update the MaxTextLength if BOTH the datasetschema has it and the
			' user's meta data does not match.  If we assume that it matches type, then
			' we don't want to mess with fields that are not type of time or date like
			' some of the older meta data system created fields.
			' UNLESS the row is added - then we should set it always
			' ------------------------------------------------------------------------------
			If UpdateMaxTextLength = True OrElse rowUpdateDSC.RowState = DataRowState.Added Then
				Dim MaxTextLengthDS As Integer = -1
				If rowUpdateDSC.MaxTextLength Is Nothing = False Then
					MaxTextLengthDS = rowUpdateDSC.MaxTextLength.Value
				End If

				Dim MaxTextLengthDB As Integer = -1
				If colSchemaMain.IsMaxTextLengthNull() = False Then
					MaxTextLengthDB = colSchemaMain.MaxTextLength
				End If
				' Lengths above 32767 count as no length. The data source value is then
				' cleared to null instead of holding the large number. Both sides use -1 for
				' null, so null against null is never reported as a change.
				If MaxTextLengthDB > 32767 Then
					MaxTextLengthDB = -1
				End If

				' ------------------------------------------------------------------------------
				' If we have a value in the database - then the data source must match
				' otherwise set data source to null
				' ------------------------------------------------------------------------------
				If MaxTextLengthDS <> MaxTextLengthDB Then
					If MaxTextLengthDB = -1 Then
						lstChanges.Add(rowDS, "Update Max Text Length: " & String.Format("Changed column '{0}' MaxTextLength from '{1}' to 'Null'" & vbNewLine, rowUpdateDSC.Caption, MaxTextLengthDS))
						If PerformUpdates = True Then
							rowUpdateDSC.MaxTextLength = Nothing
						End If
					Else
						lstChanges.Add(rowDS, "Update Max Text Length: " & String.Format("Changed column '{0}' MaxTextLength from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.Caption, MaxTextLengthDS, MaxTextLengthDB))
						If PerformUpdates = True Then
							rowUpdateDSC.MaxTextLength = MaxTextLengthDB
						End If

					End If
				End If

			End If

			' ------------------------------------------------------------------------------
			' Only update if the schema loaded was successful - stored procedures have a
			' much harder time determining whether or not the columns are not null
			' ------------------------------------------------------------------------------
			If UpdateIsDbRequired = True Then
				If PerformStandardUpdates = True Then
					' VB compares left to right here, so this reads as (DBIsRequired <>
					' IsNullable) = False. It fires when DBIsRequired equals IsNullable, and
					' those two flags agree only when the data source disagrees with the
					' database, because required means not nullable.
					If rowUpdateDSC.DBIsRequired <> colSchemaMain.IsNullable = False Then
						lstChanges.Add(rowDS, "Update Is Db Required: " & String.Format("Changed column '{0}' DBIsRequired from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.DBIsRequired, Not colSchemaMain.IsNullable))
						If PerformUpdates = True Then
							rowUpdateDSC.DBIsRequired = Not colSchemaMain.IsNullable
						End If
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Only attempt to change IsPK if the datasource does not match that column
			' definition and the data source's own object has a PK column
			' ------------------------------------------------------------------------------
			If UpdateIsPK = True Then
				If PerformStandardUpdates = True Then
					If Not (rowUpdateDSC.IsPrimaryKey = colSchemaMain.IsPK) Then


						Dim DBContainsOnePK As Boolean

						' IsPrimaryKey changes only if at least one schema column of an object
						' named like the data source is a primary key. An object with no key
						' in the schema leaves the data source's key flags as they are.
						If lstSchemaMain.Where(Function(r) r.ObjectName = rowDS.DataSourceName AndAlso r.IsIsPKNull() = False AndAlso r.IsPK).Count > 0 Then
							DBContainsOnePK = True
						Else
							DBContainsOnePK = False
						End If

						If DBContainsOnePK = True Then

							lstChanges.Add(rowDS, "Update Is PK: " & String.Format("Changed column '{0}' IsPrimaryKey from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.IsPrimaryKey, colSchemaMain.IsPK))
							If PerformUpdates = True Then
								rowUpdateDSC.IsPrimaryKey = colSchemaMain.IsPK
							End If
						End If
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Only update if the schema loaded was successful - stored procedures have a
			' much harder time determining whether or not the columns are autonumber
			' ------------------------------------------------------------------------------
			If UpdateIsAutonumber = True Then
				If PerformStandardUpdates = True Then
					' This reads as (IsAutonumber = True) = False AndAlso IsIdentity. The flag
					' is only ever switched on to follow an identity column and is never
					' switched off.
					If rowUpdateDSC.IsAutonumber = True = False AndAlso colSchemaMain.IsIdentity = True Then
						lstChanges.Add(rowDS, "Update Is Autonumber: " & String.Format("Changed column '{0}' IsAutonumber from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.IsAutonumber, colSchemaMain.IsIdentity))
						If PerformUpdates = True Then
							rowUpdateDSC.IsAutonumber = (colSchemaMain.IsIdentity)
						End If
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' If the user has not setup lookups, and the system can find lookupnames and/or
			' lookuppks, then set those values and set the lookup type to
			' useLookupDataSource (which will add the join but not the lookup caption)
			' ------------------------------------------------------------------------------
			If UpdateLookups = True Then
				' Lookups are filled only when no lookup type is set or the type is already
				' UseLookupDataSource. Only empty name or column fields are filled, so values
				' already present are never overwritten.
				If rowUpdateDSC.LookupType Is Nothing OrElse rowUpdateDSC.LookupType.Value = LookupType.UseLookupDataSource Then

					' ------------------------------------------------------------------------------
					' DS Lookup name not found, so set it to the colum'ns lookupname if it exists
					' ------------------------------------------------------------------------------
					If Len(rowUpdateDSC.LookupDataSourceName) = 0 Then
						If colSchemaMain.IsLookupNameNull() = False Then
							lstChanges.Add(rowDS, "Update Lookups: " & String.Format("Changed column '{0}' set lookup to '{1}'" & vbNewLine, rowUpdateDSC.Caption, colSchemaMain.LookupName))
							If PerformUpdates = True Then
								rowUpdateDSC.LookupDataSourceName = colSchemaMain.LookupName
							End If
						End If
					End If

					If Len(rowUpdateDSC.LookupDataSourceColumnName) = 0 Then
						If colSchemaMain.IsLookupPKNull() = False Then
							lstChanges.Add(rowDS, "Update Lookups: " & String.Format("Changed column '{0}' set lookup column to '{1}'" & vbNewLine, rowUpdateDSC.Caption, colSchemaMain.LookupPK))
							If PerformUpdates = True Then
								rowUpdateDSC.LookupDataSourceColumnName = colSchemaMain.LookupPK
							End If
						End If
					End If

					' The lookup type is set only once both the lookup data source and its
					' column are known.
					If Len(rowUpdateDSC.LookupDataSourceName) > 0 AndAlso Len(rowUpdateDSC.LookupDataSourceColumnName) > 0 Then
						If rowUpdateDSC.LookupType Is Nothing Then
							lstChanges.Add(rowDS, "Update Lookups: " & String.Format("Changed column '{0}' set LookupType column to 'UseLookupDataSource'" & vbNewLine, rowUpdateDSC.Caption))
							If PerformUpdates = True Then
								rowUpdateDSC.LookupType = LookupType.UseLookupDataSource
							End If
						End If
					End If
				End If
			End If

			If UpdateShouldTruncateText = True Then
				' This reads as (ShouldTruncateText = ShouldTrimText) = False, so it fires
				' only when the two flags differ.
				If rowUpdateDSC.ShouldTruncateText = colSchemaMain.ShouldTrimText = False Then
					lstChanges.Add(rowDS, "Update Should Truncate Text: " & String.Format("Changed column '{0}' ShouldTruncateText from '{1}' to '{2}'" & vbNewLine, rowUpdateDSC.Caption, rowUpdateDSC.ShouldTruncateText, colSchemaMain.ShouldTrimText))
					If PerformUpdates = True Then
						rowUpdateDSC.ShouldTruncateText = colSchemaMain.ShouldTrimText
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Determine if there is a Description Column Defined (should be exactly one
			' if there are any columns - if none - then add one if
			' - Text Type primary key that is not an autonumber
			' - or the column is named code or description
			' ------------------------------------------------------------------------------
			If rowsDSC.Count(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached AndAlso r.IsDescriptionColumn.GetValueOrDefault()) = 0 Then
				If UpdateIsDescriptionColumn = True Then
					If rowUpdateDSC.DefaultFieldOrder Is Nothing = True AndAlso rowUpdateDSC.IsDescriptionColumn = True = False Then
						' AndAlso binds tighter than OrElse. A column qualifies if it is a
						' non-autonumber System.String primary key, or if it is named code or
						' description in any case. The key and autonumber tests do not apply
						' to the named columns.
						If rowUpdateDSC.IsPrimaryKey AndAlso Not rowUpdateDSC.IsAutonumber AndAlso rowUpdateDSC.CodeDataType = "System.String" _
					OrElse String.Compare(rowUpdateDSC.DataSourceColumnName, "code", StringComparison.OrdinalIgnoreCase) = 0 _
					OrElse String.Compare(rowUpdateDSC.DataSourceColumnName, "description", StringComparison.OrdinalIgnoreCase) = 0 Then

							lstChanges.Add(rowDS, "Update Is Description Column: " & String.Format("Added a Description Column '{0}'" & vbNewLine, rowUpdateDSC.Caption))
							If PerformUpdates = True Then
								rowUpdateDSC.DefaultFieldOrder = 1
								rowUpdateDSC.IsDescriptionColumn = True
								rowUpdateDSC.ShouldShowByDefault = True
							End If
						End If
					End If
				End If
			End If

			' ------------------------------------------------------------------------------
			' Some of the fields might not be updated because the column data type was null
			' which for a boolean field should always be false.  This evaluates whether
			' the data type is correct and makes sure those fiels are false is NULL
			' ------------------------------------------------------------------------------
			If UpdateDataTypes = True Then
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.DBIsRequiredColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.IsAutonumberColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.IsEncryptedColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.IsPrimaryKeyColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.LabelIsBoldColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.LabelIsItalicColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.LabelIsUnderlineColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.ShouldTruncateTextColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.TextIsBoldColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.TextIsItalicColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.TextIsUnderlineColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.SupportsSpellCheckingColumn, PerformUpdates, lstChanges)
				UpdateDataSourceColumns_EnsureBitColumnNotNull(False, dsColumn, rowDS, rowUpdateDSC.Table.IsHiddenFieldColumn, PerformUpdates, lstChanges)
			End If

			' ------------------------------------------------------------------------------
			' Update the default field order column - currently only used for Stored Procedures
			' which do not give us a column name - only an order that we can depend on
			' ------------------------------------------------------------------------------
			If colSchemaMain.Table?.Columns.Contains("column_ordinal") = True Then
				Dim ordinal As Short? = CCCDataTypeConverter.Convert(Of Short?)(colSchemaMain("column_ordinal"))
				If ordinal IsNot Nothing Then
					If ordinal.Value <> dsColumn.DefaultFieldOrder.GetValueOrDefault() Then
						lstChanges.Add(rowDS, "Update Is DefaultFieldOrder Column (Needed for results of a Strored Procedure): " & String.Format("Updated Column Order of Column '{0}'" & vbNewLine, rowUpdateDSC.Caption))
						If PerformUpdates = True Then
							rowUpdateDSC.DefaultFieldOrder = ordinal.Value
						End If
					End If
				End If
			End If

			rowUpdateDSC = Nothing
		End If

	End Sub
#End Region

#Region "Old Update Code"
	''' <summary>
	''' Callers always pass False as DefaultValue. Nothing is written when PerformUpdates is
	''' False, but the change is still logged.
	''' </summary>
	Public Shared Sub UpdateDataSourceColumns_EnsureBitColumnNotNull(ByVal DefaultValue As Boolean, ByVal row As CCC_DataSource_ColumnRow, ByVal rowDS As CCC_DataSourceRow, ByVal column As CCCDataColumn, ByVal PerformUpdates As Boolean, ByVal lstChanges As CCCDataSourceChangeList)
		If CCCBlankLibrary.IsBlank(row(column)) = True Then
			If PerformUpdates = True Then
				row(column) = DefaultValue
			End If
			lstChanges.Add(rowDS, "Update Data Types: " & String.Format("For Column '{0}', made sure boolean field is not null: '{1}'" & vbNewLine, row.Caption, column.ColumnName))
		End If
	End Sub
#End Region
#End Region

#End Region

#Region "Update Links"
	Public Shared Sub UpdateFKs(ByVal row As DataSourceAndCodeRow, ByVal PerformUpdates As Boolean, ByVal lstChanges As CCCDataSourceChangeList)
		' SQL text data sources have no database object to read keys from, so they are
		' skipped.
		If row.DataSourceObjectType.GetValueOrDefault() <> DataSourceObjectType.SQLText Then
			Dim schemaMain As New CCCDatabaseSchemaDataSet

			CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBTable(schemaMain.DBTables, row.DataSourceName, row.DBInfo, True)
			CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBColumns(schemaMain.DBColumns, row.DataSourceName, row.DBInfo, True, True)
			CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBForeignKeys(schemaMain.DBForeignKeys, row.DataSourceName, row.DBInfo, True)

			If row.DataSource IsNot Nothing Then
				' HasEmbeddedMetaData is False here, so only keys touching this data source
				' are synced.
				UpdateDataSourceForeignKeys(row, schemaMain, False, PerformUpdates, lstChanges)
			End If
		End If
	End Sub

	Public Shared Sub UpdateDataSourceForeignKeys(ByVal DataSourceRow As DataSourceAndCodeRow, ByVal schema As CCCDatabaseSchemaDataSet, ByVal HasEmbeddedMetaData As Boolean, ByVal PerformUpdates As Boolean, ByVal lstChanges As CCCDataSourceChangeList)
		' ------------------------------------------------------------------------------
		' For validation ensure that data source is not nothing
		' ------------------------------------------------------------------------------
		Dim dsds As CCCDataSourceDataSetEditable = TryCast(DataSourceRow.Table.DataSet, CCCDataSourceDataSetEditable)
		If dsds Is Nothing = False Then
			Dim tblLinks As CCC_DataSource_LinkDataTable = dsds.Links
			Dim dtFK As CCCDatabaseSchemaDataSet.DBForeignKeysDataTable = schema.DBForeignKeys

			' ------------------------------------------------------------------------------
			' Get all rows in the foreign key table.
			' ------------------------------------------------------------------------------
			For Each rowFK As CCCDatabaseSchemaDataSet.DBForeignKeysRow In dtFK.Select()

				' ------------------------------------------------------------------------------
				' Default to continue caused by error.
				' ------------------------------------------------------------------------------
				Dim valid As Boolean = True

				' ------------------------------------------------------------------------------
				' Get the data source id for parent
				' ------------------------------------------------------------------------------
				Dim ParentDataSourceID As Guid? = CCCMetaData.FindDataSourceID(rowFK.UniqueKeyTableName)
				Dim ChildDataSourceID As Guid? = CCCMetaData.FindDataSourceID(rowFK.ForeignKeyTableName)

				' Both ends of the key must resolve to a known data source. A null ID or
				' Guid.Empty counts as not found, and the key is skipped.
				If ParentDataSourceID.GetValueOrDefault() <> Guid.Empty AndAlso ChildDataSourceID.GetValueOrDefault() <> Guid.Empty Then

					' ------------------------------------------------------------------------------
					' If the first column selects are the same (too many columns in the select) 
					' or this is a non-database table, meaning that some of the columns do not
					' have a value in cccdatabaseschemadataset.dbforeignkeys, then these columns
					' should not be touched during the sync / update.
					' ------------------------------------------------------------------------------
					If ParentDataSourceID.GetValueOrDefault() = DataSourceRow.DataSourceID _
					 OrElse ChildDataSourceID.GetValueOrDefault() = DataSourceRow.DataSourceID _
					 OrElse HasEmbeddedMetaData Then

						' ------------------------------------------------------------------------------
						' For each Key Fields find any rows that might exist
						' ------------------------------------------------------------------------------
						Dim query_ParentDataSourceID As String = tblLinks.ParentDataSourceIDColumn.ColumnName & "='" & ParentDataSourceID.ToString() & "'"
						Dim query_ChildDataSourceID As String = tblLinks.ChildDataSourceIDColumn.ColumnName & "='" & ChildDataSourceID.ToString() & "'"
						' Key fields are compared as exact strings. The same columns listed in
						' another order count as a different link.
						Dim query_ParentKeyFields As String = tblLinks.ParentKeyFieldsColumn.ColumnName & "='" & rowFK.UniqueKeyColumns & "'"
						Dim query_ChildKeyFields As String = tblLinks.ChildKeyFieldsColumn.ColumnName & "='" & rowFK.ForeignKeyColumns & "'"
						Dim query As String = String.Format("{0} AND {1} AND {2} AND {3}", query_ParentDataSourceID, query_ChildDataSourceID, query_ParentKeyFields, query_ChildKeyFields)

						' ------------------------------------------------------------------------------
						' If a row does not exist add a new link.
						' ------------------------------------------------------------------------------
						If tblLinks.Select(query).Length = 0 Then
							Dim valid_row As Boolean = True

							' ------------------------------------------------------------------------------
							' Add parent link row.
							' ------------------------------------------------------------------------------
							Dim rowNewLink As CCC_DataSource_LinkRow = tblLinks.NewRow()
							rowNewLink.DataSourceLinkID = Guid.NewGuid()
							rowNewLink.ParentDataSourceID = ParentDataSourceID
							Dim ParentDataSource As CCCDataSourceDataSet = CCCMetaData.FindDataSource(rowNewLink.ParentDataSourceID.GetValueOrDefault())
							If ParentDataSource Is Nothing = False Then
								rowNewLink.ParentDataSource = ParentDataSource.DataSourceRow.Caption
								rowNewLink.ParentDataSourceLinkCaption = ParentDataSource.DataSourceRow.Caption
								rowNewLink.ParentDataSourceLinkName = ParentDataSource.DataSourceRow.DataSourceName
							Else
								valid_row = False
							End If

							' ------------------------------------------------------------------------------
							' Add child link row.
							' ------------------------------------------------------------------------------
							rowNewLink.ChildDataSourceID = ChildDataSourceID
							Dim ChildDataSource As CCCDataSourceDataSet = CCCMetaData.FindDataSource(rowNewLink.ChildDataSourceID.GetValueOrDefault())
							If ChildDataSource Is Nothing = False Then
								rowNewLink.ChildDataSource = ChildDataSource.DataSourceRow.Caption
								rowNewLink.ChildDataSourceLinkCaption = ChildDataSource.DataSourceRow.Caption
								rowNewLink.ChildDataSourceLinkName = ChildDataSource.DataSourceRow.DataSourceName
							Else
								valid_row = False
							End If

							' ------------------------------------------------------------------------------
							' Add key info.
							' ------------------------------------------------------------------------------
							If Len(rowFK.UniqueKeyColumns) > 0 Then
								rowNewLink.ParentKeyFields = rowFK.UniqueKeyColumns
							Else
								valid_row = False
							End If
							If Len(rowFK.ForeignKeyColumns) > 0 Then
								rowNewLink.ChildKeyFields = rowFK.ForeignKeyColumns
							Else
								valid_row = False
							End If

							' ------------------------------------------------------------------------------
							' Add row to table if criteria is satisfied.
							' ------------------------------------------------------------------------------
							If valid_row = True Then

								If PerformUpdates = True Then
									tblLinks.AddRow(rowNewLink)
								End If
								' For example: "Parent: (Customer (CustomerID)) - Child:
								' (Orders (CustomerID))".
								Dim description As String = "Parent: (" & rowFK.UniqueKeyTableName & " (" & rowFK.UniqueKeyColumns & "))" & " - " & "Child: (" & rowFK.ForeignKeyTableName & " (" & rowFK.ForeignKeyColumns & "))"
								lstChanges.Add(DataSourceRow, "Data Source Link: " & String.Format("Added new Data Source Link '{0}'" & vbNewLine, description))
							End If

						End If
					End If
				End If
			Next
		End If
	End Sub
#End Region

#Region "Functions to save / retrieve data sources"
	''' <summary>
	''' Reads serialized xml from a stream into the data source dataset.
	'''
	''' This function assumes the current dscds is a subset of a normal dataset that we
	''' create to represent a dataset.
	''' </summary>
	''' <param name="DataSource"></param>
	''' <param name="xmlstream"></param>
	''' <remarks></remarks>
	Public Shared Sub DataSourceReadXML(ByVal DataSource As CCCDataSourceDataSetEditable, ByVal xmlstream As Stream)
		' ------------------------------------------------------------------------------
		' Disposes the stream after it has been deserialized.
		' ------------------------------------------------------------------------------
		Using xmlstream
			Try

				' ------------------------------------------------------------------------------
				' Rename dstable names so that dataset is accepted.  These will be renamed
				' to dscds after the dataset has been filled in with rows so that a CCC 
				' dataset can be created without errors.
				' ------------------------------------------------------------------------------
				DataSource.DataSetName = "CCCDataSourceDataSet"
				With DataSource
					' These are the table names and the dataset name that DataSourceGetXML
					' writes. Without them, ReadXml would not map the elements onto the typed
					' tables.
					.DataSource.TableName = "_CCC_DataSource"
					.Columns.TableName = "_CCC_DataSource_Column"
					.Links.TableName = "_CCC_DataSource_Link"

					' BeginLoadData turns off constraint checking while the XML loads.
					' EndLoadData turns it back on, and that is where a ConstraintException is
					' raised.
					.BeginLoadData()
					.ReadXml(xmlstream)
					.EndLoadData()
				End With
				RestoreDefaultDataSourceNames(DataSource)
				SetAllColumnsAsLoaded(DataSource)
			Catch ex As System.Data.ConstraintException

				' ------------------------------------------------------------------------------
				' Catches instances when the users modified file has missing values for required
				' fields.
				' ------------------------------------------------------------------------------
				RestoreDefaultDataSourceNames(DataSource)
				SetAllColumnsAsLoaded(DataSource)
				DataSource.AttemptFillInRequiredFields()
				CCCDataSetLibrary.ClearDataSetErrors(DataSource)
				DataSource.EnforceConstraints = True
			End Try
		End Using
		' Loaded rows are marked Unchanged, so a later save does not insert them again.
		DataSource.AcceptChanges()
	End Sub

	''' <summary>
	''' Sets the dataset and table names that DataSourceReadXML and DataSourceGetXML rename for the
	''' XML back to their original default values.
	''' </summary>
	Private Shared Sub RestoreDefaultDataSourceNames(ByVal DataSource As CCCDataSourceDataSetEditable)
		With DataSource
			.DataSetName = "FENSALIXDataSourceDataSetEditable"
			.Tables("_CCC_DataSource").TableName = "FENSALIX_DataSource"
			.Tables("_CCC_DataSource_Column").TableName = "FENSALIX_DataSource_Column"
			.Tables("_CCC_DataSource_Link").TableName = "FENSALIX_DataSource_Link"
		End With
	End Sub

	''' <summary>
	''' This sets all the columns in the specified table as "loaded".
	''' </summary>
	''' <param name="Table">The table from which all the columns should be set to loaded.</param>
	''' <remarks></remarks>
	Public Shared Sub SetAllColumnsAsLoaded(ByVal Table As CCCDataTable)
		CCCCheck.CheckNotNothing(Table, "Table")
		For Each column As DataColumn In Table.Columns
			Dim CCCColumn As CCCDataColumn = TryCast(column, CCCDataColumn)
			If CCCColumn IsNot Nothing Then
				CCCColumn.IsColumnLoaded = True
			End If
		Next
	End Sub

	''' <summary>
	''' This sets all the columns in all the tables in the specified DataSet as "loaded".
	''' </summary>
	''' <param name="DataSet">The DataSet from which all the columns in all the tables should be set to loaded.</param>
	''' <remarks></remarks>
	Public Shared Sub SetAllColumnsAsLoaded(ByVal DataSet As CCCDataSet)
		CCCCheck.CheckNotNothing(DataSet, "DataSet")
		For Each table As DataTable In DataSet.Tables
			Dim CCCTable As CCCDataTable = TryCast(table, CCCDataTable)
			If CCCTable IsNot Nothing Then
				SetAllColumnsAsLoaded(CCCTable)
			End If
		Next
	End Sub

	''' <summary>
	''' Takes a dataset containing database source information, removes all links to
	''' code, then serializes with the Xml method to allw the xml to be passed over
	''' the network.
	'''
	''' This function assumes the current dscds is a subset of a normal dataset that we
	''' create to represent a dataset.
	''' </summary>
	''' <param name="DataSource">The data source dataset to serialize.</param>
	''' <remarks></remarks>
	Public Shared Function DataSourceGetXML(ByVal DataSource As CCCDataSourceDataSetEditable) As String

		' ------------------------------------------------------------------------------
		' Work on a copy so that the original dataset is left unchanged.
		' ------------------------------------------------------------------------------
		Dim dataset As CCCDataSourceDataSetEditable = TryCast(DataSource.Copy(), CCCDataSourceDataSetEditable)

		' ------------------------------------------------------------------------------
		' Remove fields that link to code.
		' ------------------------------------------------------------------------------
		Dim column As DataColumn = CCCDataSetLibrary.FindColumn(dataset.DataSource, "DataSource", True)
		If column IsNot Nothing Then
			dataset.DataSource.Columns.Remove(column)
		End If
		Dim inforow As DataColumn = CCCDataSetLibrary.FindColumn(dataset.DataSource, "DBInfo", True)
		If inforow IsNot Nothing Then
			dataset.DataSource.Columns.Remove(inforow)
		End If

		' ------------------------------------------------------------------------------
		' Rename dstable names so that dataset is accepted.  These will be renamed
		' to dscds after the dataset has been filled in with rows so that a CCC 
		' dataset can be created without errors.
		' ------------------------------------------------------------------------------
		Dim ReturnXML As String
		dataset.DataSetName = "CCCDataSourceDataSet"
		With dataset
			.DataSource.TableName = "_CCC_DataSource"
			.Columns.TableName = "_CCC_DataSource_Column"
			.Links.TableName = "_CCC_DataSource_Link"

			' ------------------------------------------------------------------------------
			' Copy dataset to xml.
			' ------------------------------------------------------------------------------
			ReturnXML = .GetXml()
		End With

		' ------------------------------------------------------------------------------
		' Set dataset, table, and column names back to original default value.
		' ------------------------------------------------------------------------------
		RestoreDefaultDataSourceNames(dataset)
		Return ReturnXML
	End Function

	''' <summary>
	''' </summary>
	''' <param name="DataSource"></param>
	''' <param name="DataSourceID"></param>
	''' <remarks></remarks>
	Public Shared Sub DataSourceLoadFromDatabase(ByVal DataSource As CCCDataSourceDataSetEditable, ByVal DataSourceID As Guid)

		'------------------------------------------------------------------------------
		'Load in the data source, its columns and its links based on the data source id
		'------------------------------------------------------------------------------
		Using ts As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)

			Dim dvdsDataSource As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSource.DataSource)
			dvdsDataSource.Filters.SetColumnFilter(DataSource.DataSource.DataSourceIDColumn, DataSourceID)
			AddColumnsForDataSourceTable(dvdsDataSource.Columns, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
			DataSource.DataSource.TableAdapter.Load(DataSource.DataSource, dvdsDataSource)

			' Columns and links are queried only if the data source row exists.
			If DataSource.DataSource.Count > 0 Then

				Dim dvdsColumns As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSource.Columns)
				dvdsColumns.Filters.SetColumnFilter(DataSource.Columns.DataSourceIDColumn, DataSourceID)
				AddColumnsForDataSourceColumnTable(dvdsColumns.Columns, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
				DataSource.Columns.TableAdapter.Load(DataSource.Columns, dvdsColumns)

				Dim dvdsLinks As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSource.Links)
				' The bracket keeps the OR inside one group, so links are loaded where this
				' data source is either the parent or the child.
				dvdsLinks.Filters.StartBracketBlock()
				dvdsLinks.Filters.AddRow(LogicAndOr.And, DataSource.Links.ParentDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
				dvdsLinks.Filters.AddRow(LogicAndOr.Or, DataSource.Links.ChildDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
				dvdsLinks.Filters.EndBracketBlock()
				AddColumnsForDataSourceLinkTable(dvdsLinks.Columns, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
				DataSource.Columns.TableAdapter.Load(DataSource.Links, dvdsLinks)
			Else

				' The empty tables are still marked as loaded when no data source row exists.
				DataSource.Columns.HasLoadedData = True
				DataSource.Links.HasLoadedData = True

			End If

			ts.Complete()
		End Using

		DataSource.AttemptFillInRequiredFields()

	End Sub

	''' <summary>
	''' </summary>
	''' <param name="DataSource"></param>
	''' <param name="DataSourceName"></param>
	''' <remarks></remarks>
	Public Shared Sub DataSourceLoadFromDatabase(ByVal DataSource As CCCDataSourceDataSetEditable, ByVal DataSourceName As String)
		Dim tDS As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
		Dim ds_vs As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tDS)
		ds_vs.Columns.AddPKColumns()
		ds_vs.Filters.SetColumnFilter(tDS.DataSourceNameColumn, DataSourceName)
		tDS.TableAdapter.Load(tDS, ds_vs)

		' The data source is loaded only when exactly one has this name. No match or several
		' matches leave DataSource untouched.
		If tDS.Count = 1 Then
			Dim DataSourceID As Guid = tDS(0).DataSourceID.Value

			DataSourceLoadFromDatabase(DataSource, DataSourceID)
		End If
	End Sub

	Public Shared Function GetMetaDataSchema(ByVal dbinfo As CCCDatabaseConnectInfo) As CCCDatabaseSchemaDataSet
		Dim schema As CCCDatabaseSchemaDataSet = Nothing

		' Schemas are cached per connect info for the life of the process and never refreshed.
		' Dictionary equality of CCCDatabaseConnectInfo decides whether two connections share
		' an entry.
		If m_metadataschemas.ContainsKey(dbinfo) Then
			schema = m_metadataschemas(dbinfo)
		End If
		If schema Is Nothing Then
			schema = New CCCDatabaseSchemaDataSet

			Dim [lib] As CCCDatabaseSchemaLibrary = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance()
			[lib].FillDBTable(schema.DBTables, "_CCC_DataSource%", dbinfo, True)
			[lib].FillDBTable(schema.DBTables, "_CCC_UserDefinedFieldLookupValues", dbinfo, False)

			[lib].FillDBColumns(schema.DBColumns, "_CCC_DataSource%", dbinfo, True)
			[lib].FillDBColumns(schema.DBColumns, "_CCC_UserDefinedFieldLookupValues", dbinfo, False)

			m_metadataschemas(dbinfo) = schema
		End If

		Return schema
	End Function

	Public Shared Sub AddColumnsForDataSourceTable(ByVal Columns As CCC_DataView_ColumnDataTable, ByVal dbinfo As CCCDatabaseConnectInfo)
		Const objectname As String = "_CCC_DataSource"

		CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().AddDataViewColumnsThatExistInSchema(Columns, dbinfo, objectname)

	End Sub

	Public Shared Sub AddColumnsForDataSourceColumnTable(ByVal Columns As CCC_DataView_ColumnDataTable, ByVal dbinfo As CCCDatabaseConnectInfo)
		Const objectname As String = "_CCC_DataSource_Column"

		CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().AddDataViewColumnsThatExistInSchema(Columns, dbinfo, objectname)
		Columns.EnsureColumnIsSelected(False, False, "DataSource")

	End Sub

	Public Shared Sub AddColumnsForDataSourceLinkTable(ByVal Columns As CCC_DataView_ColumnDataTable, ByVal dbinfo As CCCDatabaseConnectInfo)
		Const objectname As String = "_CCC_DataSource_Link"

		CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().AddDataViewColumnsThatExistInSchema(Columns, dbinfo, objectname)
		Try
			Dim tblLinks As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()
			' The parent and child display columns are added only when the matching ID column
			' is selected.
			If Columns.ContainsColumn(tblLinks.ParentDataSourceIDColumn.ColumnName) Then
				Columns.EnsureColumnIsSelected(False, False, tblLinks.ParentDataSourceColumn)
			End If
			If Columns.ContainsColumn(tblLinks.ChildDataSourceIDColumn.ColumnName) Then
				Columns.EnsureColumnIsSelected(False, False, tblLinks.ChildDataSourceColumn)
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' This function takes a row of data source and saves the information to the database tables.
	''' </summary>
	''' <param name="DataSourceRow">The data source row containing information to save to the database.</param>
	''' <remarks></remarks>
	Public Shared Sub SaveDataSource(ByVal DataSourceRow As CCC_DataSourceRow)
		Using ts As New CCCTransactionScope
			Dim dsds As CCCDataSourceDataSetEditable = TryCast(DataSourceRow.Table.DataSet, CCCDataSourceDataSetEditable)
			If dsds IsNot Nothing Then
				DataSourceRow.Table.TableAdapter.Save(DataSourceRow.Table, New DataRow() {DataSourceRow})

				Dim ColRows = From r In dsds.Columns Where If(r.RowState = DataRowState.Deleted, r(dsds.Columns.DataSourceIDColumn, DataRowVersion.Original).Equals(DataSourceRow.DataSourceID.GetValueOrDefault()), r.DataSourceID.GetValueOrDefault() = DataSourceRow.DataSourceID.GetValueOrDefault())
				' Only links where this data source is the parent are saved. Links loaded
				' because it is the child are not written.
				Dim LinkRows = From r In dsds.Links Where If(r.RowState = DataRowState.Deleted, r(dsds.Links.ParentDataSourceIDColumn, DataRowVersion.Original).Equals(DataSourceRow.DataSourceID.GetValueOrDefault()), r.ParentDataSourceID.GetValueOrDefault() = DataSourceRow.DataSourceID.GetValueOrDefault())

				dsds.Columns.TableAdapter.Save(dsds.Columns, ColRows.ToArray)
				dsds.Links.TableAdapter.Save(dsds.Links, LinkRows.ToArray)
			End If

			' Everything is committed in one transaction. The scope completes even when the
			' row is not in an editable dataset and nothing was saved.
			ts.Complete()
		End Using
	End Sub

	''' <summary>
	'''
	''' </summary>
	''' <param name="DataSourceID"></param>
	''' <remarks></remarks>
	Public Shared Sub DeleteDataSource(ByVal DataSourceID As Guid, ByVal DeleteMainRecord As Boolean)
		Dim library As CCCMetaDataLibrary = CCCbaseSharedReplaceableLibrary(Of CCCMetaDataLibrary).GetInstance()

		Dim deleteExists As New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters("SELECT DataSourceID FROM _CCC_DataSource WHERE DataSourceID=@DataSourceID", CommandType.Text, Nothing, Nothing)
		deleteExists.AddParameter("@DataSourceID", DataSourceID)
		Dim dsid As Guid? = library.DataCommandLibrary.CommandExecuteScalar(Of Guid?)(deleteExists)

		' The delete procedure runs only if the data source row exists. A missing ID is a
		' silent no-op.
		If dsid.HasValue = True Then
			Dim deleteDS As New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters("_CCC_DataSourceDefinitionDelete", CommandType.StoredProcedure, "SCHEMA", Nothing)
			deleteDS.AddParameter("@DataSourceID", DataSourceID)
			deleteDS.AddParameter("@DeleteMainRecord", DeleteMainRecord)
			library.DataCommandLibrary.CommandExecute(deleteDS)
		End If

		library = Nothing

	End Sub
#End Region

#Region "General functions to retrieve semantic versioning structure for database objects"

	Public Function GetFrameworkVersionOfDatabase(ByVal DBInfo As CCCDatabaseConnectInfo, ByVal IsMessageStore As Boolean) As Version
		Try
			Dim sSQL As String = ""
			If IsMessageStore = True Then
				sSQL = "SELECT [MajorVersion],[MinorVersion],[Revision] FROM [_CCC_Version_CCCMessageStore]"
			Else
				sSQL = "SELECT [MajorVersion],[MinorVersion],[Revision] FROM [_CCC_Version_CCCFramework]"
			End If

			'Get the version information
			Using ts As New CCCTransactionScope(DBInfo)
				Dim cmd As New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters(sSQL, CommandType.Text, "", Nothing)
				Dim tDB As DataTable = DataCommandLibrary.CommandExecuteDataTable(cmd)
				If tDB.Rows.Count = 1 Then
					Dim dbRow As DataRow = tDB.Rows(0)
					' The database Revision value goes into the Build slot of System.Version,
					' and Version.Revision is always 0. For example, 4, 2 and 17 from the
					' table give 4.2.17.0.
					GetFrameworkVersionOfDatabase = New Version(CInt(dbRow("MajorVersion")), CInt(dbRow("MinorVersion")), CInt(dbRow("Revision")), 0)
				Else
					GetFrameworkVersionOfDatabase = New Version(0, 0, 0, 0)
				End If
			End Using
		Catch ex As Exception
			Throw
		End Try
	End Function

#End Region

#End Region

End Class
