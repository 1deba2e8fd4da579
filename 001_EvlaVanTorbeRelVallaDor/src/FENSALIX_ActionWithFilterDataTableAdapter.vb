Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Adapter for FENSALIX_ActionWithFilter. Its delete command clears the foreign keys first, then
''' removes unsaved linked update and data-view definitions, then the action rows.
''' </summary>
Public Class FENSALIX_ActionWithFilterDataTableAdapter : Inherits FENSALIXDataTableAdapter

	''' <summary>
	''' Deletes the DataRows of the specified filter.
	''' </summary>
	''' <param name="data">The FENSALIXDataTable with the data</param>
	''' <param name="filter">The FENSALIXDataViewDataSet object with the appropriate filters to delete the data</param>
	Public Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)
		' Delete always include Child Data.
		MyBase.Delete(data, filter, True)
	End Sub

	''' <summary>
	'''	Returns a FENSALIXDataCommandParameters object with the contents necessary to execute the Delete statement on the Data table. 
	''' </summary>
	''' <param name="data">The FENSALIXDataTable object with data to be used to build the delete </param>
	''' <param name="filter">OPTIONAL - The FENSALIXDataViewDataSet object with the appropriate filters to delete the data</param>
	''' <param name="IncludeChildData">OPTIONAL - If set to True, the Data Table Adapter will handle deleting all Child Data for the specified data items.</param>
	Public Overrides Function BuildDeleteCommandForFilter(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean) As FENSALIXDataCommandParameters
		' We want to remove related attachments on Foreign Keys when possible.  In some cases we may have an ActionDataUpdateID column in FENSALIX_DataViewColumn that we need to UPDATE before performing the delete on FENSALIX_ActionDataUpdate
		Dim newData As FENSALIX_ActionWithFilterDataTable = TryCast(data.Clone(), FENSALIX_ActionWithFilterDataTable)

		' Columns are added to this working filter only; the unchanged filter is still what the
		' base delete and the reference update use.
		Dim newFilter As FENSALIXDataViewDataSet = filter.Copy()

		' Add the PK columns as we need to run the Update against the same filters but we only require the PK columns.
		newFilter.Columns.AddPKColumns()
		' Make sure we add the Description columns as we will make sure the joins are still able to work.
		newFilter.Columns.AddDescriptionColumns()
		' Make sure we have all columns selected that we need to select.
		newFilter.Columns.EnsureColumnsAreSelected(False, False, newData.DataViewIDColumn, newData.ActionDataUpdateIDColumn, newData.ContainsFiltersColumn, newData.ContainsUpdatesColumn)

		' Fill the Data Structures with the data we will delete (and store foreign keys).
		newData.Load(newFilter)

		' IDs of linked definitions, gathered while the action rows still exist. Duplicates are
		' not removed.
		Dim lActionDataUpdateIDs As New List(Of Guid)
		Dim lDataViewIDs As New List(Of Guid)

		' List of Delete SQLs
		Dim aDeleteSQLs As List(Of String)
		Dim sSQL As String
		Dim sSQLDelete As String

		' For each row, if it has a reference gather the list of Foreign Keys.
		For Each row As FENSALIX_ActionWithFilterRow In newData.Select()
			
			' Only rows flagged as containing updates or filters add an ID; a row with both flags
			' adds to both lists.
			If row.ContainsUpdates Then
				lActionDataUpdateIDs.Add(row.ActionDataUpdateID.GetValueOrDefault())
			End If

			If row.ContainsFilters Then
				lDataViewIDs.Add(row.DataViewID.GetValueOrDefault())
			End If
		Next

		' Disallow SQL Parameters as we want to build the Update statements to include our filters with Foreign Keys.
		newData.AllowSQLParameters = False

		' Get the standard Delete statement.
		Dim result As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(newData, filter, IncludeChildData)

		aDeleteSQLs = New List(Of String)

		' First let's update any references where the Foreign keys are IDs.  In some cases we may want to do an Update with Null.
		sSQL = UpdateToRemoveReferences(newData, filter)


		' Now onto the Delete statements.


		' Delete Action Data Update and Columns
		If lActionDataUpdateIDs.Count > 0 Then
			Dim dtDeleteTable As FENSALIX_ActionDataUpdateColumnDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateColumnDataTable)(Me)
			' Values go into the text itself because only the SQL string is kept and merged into
			' one command.
			dtDeleteTable.AllowSQLParameters = False

			Dim viewDeleteFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtDeleteTable)
			viewDeleteFilter.Filters.SetColumnFilter(dtDeleteTable.ActionDataUpdateIDColumn, lActionDataUpdateIDs, FilterOperator.OperatorInList) 
			' Only unsaved definitions are deleted; rows with IsSavedAction True stay.
			viewDeleteFilter.Filters.SetColumnFilter(dtDeleteTable.IsSavedActionColumn, False) 
			' Build the Delete SQL Statement .
			aDeleteSQLs.Add(dtDeleteTable.TableAdapter.SQLLanguageWriter.BuildDeleteSQLForFilter(dtDeleteTable, viewDeleteFilter))
			
			' Built after the column rows, so those are deleted before the ActionDataUpdate rows
			' with the same IDs.
			Dim dtDeleteTable2 As FENSALIX_ActionDataUpdateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateDataTable)(Me)
			dtDeleteTable2.AllowSQLParameters = False

			Dim viewDeleteFilter2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtDeleteTable2)
			viewDeleteFilter2.Filters.SetColumnFilter(dtDeleteTable2.ActionDataUpdateIDColumn, lActionDataUpdateIDs, FilterOperator.OperatorInList) 
			viewDeleteFilter2.Filters.SetColumnFilter(dtDeleteTable2.IsSavedActionColumn, False) 
			' Build the Delete SQL Statement .
			aDeleteSQLs.Add(dtDeleteTable2.TableAdapter.SQLLanguageWriter.BuildDeleteSQLForFilter(dtDeleteTable2, viewDeleteFilter2))
			
		End If


		' Delete Data Views
		If lDataViewIDs.Count > 0 Then
			' Filter expressions are deleted before their data views, and only where the view is
			' not saved.
			Dim dtDeleteTable As FENSALIX_DataView_FilterExpressionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me)
			dtDeleteTable.AllowSQLParameters = False

			Dim viewDeleteFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtDeleteTable)
			viewDeleteFilter.Filters.SetColumnFilter(dtDeleteTable.DataViewIDColumn, lDataViewIDs, FilterOperator.OperatorInList) 
			viewDeleteFilter.Filters.SetColumnFilter(dtDeleteTable.DataViewIsSavedViewColumn, False) 
			' Build the Delete SQL Statement .
			aDeleteSQLs.Add(dtDeleteTable.TableAdapter.SQLLanguageWriter.BuildDeleteSQLForFilter(dtDeleteTable, viewDeleteFilter))
			
			Dim dtDeleteTable2 As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)
			dtDeleteTable2.AllowSQLParameters = False

			Dim viewDeleteFilter2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtDeleteTable2)
			viewDeleteFilter2.Filters.SetColumnFilter(dtDeleteTable2.DataViewIDColumn, lDataViewIDs, FilterOperator.OperatorInList) 
			viewDeleteFilter2.Filters.SetColumnFilter(dtDeleteTable2.IsSavedViewColumn, False) 
			' Build the Delete SQL Statement .
			aDeleteSQLs.Add(dtDeleteTable2.TableAdapter.SQLLanguageWriter.BuildDeleteSQLForFilter(dtDeleteTable2, viewDeleteFilter2))
			
		End If

		' Final order: reference UPDATE, update-column and update deletes, filter-expression and
		' data-view deletes, then the base delete of the action rows. The UPDATE comes first so no
		' action row still references a definition when that definition is deleted.
		sSQLDelete = sSQL & ";"

		' Now lets add all the updates statements at the beginning of the delete string.
		For Each qry As String In aDeleteSQLs
			sSQLDelete &= vbCrLf & vbCrLf & qry & ";"
		Next

		' Add the new CommandText to the Command Text of the result.
		result.CommandText = sSQLDelete & vbCrLf & vbCrLf & result.CommandText

		' All done return the result.
		Return result

	End Function

	''' <summary>
	''' Create an UPDATE SQL Statement to Remove References before performing the DELETE.
	''' </summary>
	''' <param name="data">The Typed DataTable with the data to be removed.</param>
	''' <param name="filter">The FENSALIXDataViewDataSet with the filters to remove the data.</param>
	''' <returns></returns>
	Public Function UpdateToRemoveReferences(data As FENSALIX_ActionWithFilterDataTable, filter As FENSALIXDataViewDataSet) As String

		Dim result As String = ""
		Dim ccaUpdates As New FENSALIXActionDataUpdateDataSet(data.DataSourceDefinition)
		ccaUpdates.UpdateColumn.AddColumnUpdateRow(data.DataViewIDColumn, ColumnType.HardCodedValue, "", True)
		ccaUpdates.UpdateColumn.AddColumnUpdateRow(data.ActionDataUpdateIDColumn, ColumnType.HardCodedValue, "", True)

		' The left join keeps filtered rows that have no match in the joined tables, so their keys
		' are cleared too.
		result = SQLLanguageWriter.BuildUpdateValuesSQLForFilter(data, filter, ccaUpdates, TableJoinOption.LeftJoin)
		Return result

	End Function

End Class
