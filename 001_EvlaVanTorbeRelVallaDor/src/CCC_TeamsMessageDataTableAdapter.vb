''' <summary>
''' Data access for Teams message rows grouped under a pending ID. DeletePendingMessages deletes the
''' rows whose PendingID equals the given value. SetTeamsMesageStatusPending bulk-updates the rows
''' with that PendingID, writing status 0, "NULL" into PendingID and the given due date. Each method
''' creates a fresh table through CCCObjectFactory and filters a view of it.
''' </summary>
Public Class CCC_TeamsMessageDataTableAdapter
	Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

	Public Sub DeletePendingMessages(PendingID As Guid)
		Dim aTable As CCC_TeamsMessageDataTable = CCCObjectFactory.CreateObject(Of CCC_TeamsMessageDataTable)(Me)
		Dim aDataset As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(aTable)
		aDataset.Filters.AddRow(LogicAndOr.And, aTable.PendingIDColumn, FilterOperator.OperatorEquals, PendingID, False)
		Delete(aTable, aDataset)
	End Sub

	Public Sub SetTeamsMesageStatusPending(PendingID As Guid, DueDate As Date)
		Dim aTable As CCC_TeamsMessageDataTable = CCCObjectFactory.CreateObject(Of CCC_TeamsMessageDataTable)(Me)
	    Dim aDataset As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(aTable)
	    aDataset.Filters.SetColumnFilter(aTable.PendingIDColumn, PendingID)

		Dim updateDataset As CCCActionDataUpdateDataSet = CCCObjectFactory.CreateObject(Of CCCActionDataUpdateDataSet)()
		updateDataset.InitialiseDataAction(aTable.DataSourceDefinition)
		updateDataset.UpdateColumn.AddColumnUpdateRow(aTable.TeamsMessageStatusIDColumn, ColumnType.HardCodedValue, "0")
		updateDataset.UpdateColumn.AddColumnUpdateRow(aTable.PendingIDColumn,  ColumnType.HardCodedValue, "NULL", True)
		updateDataset.UpdateColumn.AddColumnUpdateRow(aTable.DueDateColumn,  ColumnType.HardCodedValue, DueDate.ToString)
	    ' The view's PendingID filter chooses the rows, and updateDataset supplies the three
	    ' column values.
	    aTable.TableAdapter.BulkUpdateValues(aTable, aDataset, updateDataset, TableJoinOption.InnerJoin)

	End Sub

End Class
