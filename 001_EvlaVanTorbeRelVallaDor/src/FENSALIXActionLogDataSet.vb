''' <summary>
''' Holds an action log, its log rows and each row's values as three tables chained parent to child.
''' InitClass adds the tables and then relations from ActionLog and from ActionLogRow. Load fetches
''' one log by ID and then loads children in that same order, so log rows are present before their
''' values are loaded. GetChild_FENSALIX_ActionLogRowValueRows follows the row-to-value relation for
''' one log row.
''' </summary>
Public Class FENSALIXActionLogDataSet
	Inherits FENSALIXDataSet

	Public Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Sub InitClass()
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionLogDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionLogRowDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionLogRowValueDataTable)(Me))

		Call AutoAddRelationsToParentTable(FENSALIX_ActionLog)
		Call AutoAddRelationsToParentTable(FENSALIX_ActionLogRow)
	End Sub

	Public ReadOnly Property FENSALIX_ActionLog As FENSALIX_ActionLogDataTable
		Get
			Return Me.Tables("FENSALIX_ActionLog")
		End Get
	End Property

	Public ReadOnly Property FENSALIX_ActionLogRow As FENSALIX_ActionLogRowDataTable
		Get
			Return Me.Tables("FENSALIX_ActionLogRow")
		End Get
	End Property

	Public ReadOnly Property FENSALIX_ActionLogRowValue As FENSALIX_ActionLogRowValueDataTable
		Get
			Return Me.Tables("FENSALIX_ActionLogRowValue")
		End Get
	End Property

	Public Sub Load(ByVal ActionlogID As Guid)
		Dim v As FENSALIXDataViewDataSet

		v = FENSALIXDataViewDataSet.CreateDataView(FENSALIX_ActionLog)
		v.Columns.AddAllColumns(False, False)
		' Every column is selected, and the filter limits the load to the single log with this ID.
		v.Filters.SetColumnFilter(FENSALIX_ActionLog.ActionLogIDColumn, ActionlogID)
		FENSALIX_ActionLog.TableAdapter.Load(FENSALIX_ActionLog, v)
		LoadRelatedChildData(FENSALIX_ActionLog)
		LoadRelatedChildData(FENSALIX_ActionLogRow)
	End Sub

	Public Function GetChild_FENSALIX_ActionLogRowValueRows(ByVal ActionRow As FENSALIX_ActionLogRowRow) As FENSALIX_ActionLogRowValueRow()
		Return ActionRow.GetChildRows(Relations("PK_FENSALIX_ActionLogRow_parentof_FENSALIX_ActionLogRowValue"))
	End Function

End Class
