''' <summary>
''' Holds one bulk data-update action (the FENSALIX_ActionDataUpdate row) and its column rows.
''' </summary>
Public Class FENSALIXActionDataUpdateDataSet
	Inherits FENSALIXDataSet

	''' <summary>
	''' Definition of the data source this update targets. InitialiseDataAction sets it; otherwise
	''' it is fetched on the first GetDataSourceDefinition call and reused from then on.
	''' </summary>
	Private m_dsDefinition As FENSALIXDataSourceDataSet

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet)
		MyBase.New()
		InitialiseDataAction(DataSourceDefinition)
	End Sub

	Protected Overrides Sub InitClass()
		' Both tables are registered before the relation step that follows, so it has them in
		' place.
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateColumnDataTable)(Me))
		Call EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateDataTable)(Me))

		Call AutoAddRelationsToParentTable(FENSALIX_ActionDataUpdate)
	End Sub

	Public ReadOnly Property FENSALIX_ActionDataUpdateColumn As FENSALIX_ActionDataUpdateColumnDataTable
		Get
			Return Me.Tables("FENSALIX_ActionDataUpdateColumn")
		End Get
	End Property

	''' <summary>
	''' UpdateColumn and Update are second names for the same two tables the FENSALIX_ properties
	''' return; each pair looks up the same table by name.
	''' </summary>
	Public ReadOnly Property UpdateColumn As FENSALIX_ActionDataUpdateColumnDataTable
		Get
			Return Me.Tables("FENSALIX_ActionDataUpdateColumn")
		End Get
	End Property

	Public ReadOnly Property FENSALIX_ActionDataUpdate As FENSALIX_ActionDataUpdateDataTable
		Get
			Return Me.Tables("FENSALIX_ActionDataUpdate")
		End Get
	End Property

	Public ReadOnly Property Update As FENSALIX_ActionDataUpdateDataTable
		Get
			Return Me.Tables("FENSALIX_ActionDataUpdate")
		End Get
	End Property

	Public Overloads Function Copy(ByVal ActionUpdateName As String) As FENSALIXActionDataUpdateDataSet
		Dim ds As FENSALIXActionDataUpdateDataSet
		ds = Copy()
		Dim uRow As FENSALIX_ActionDataUpdateRow

		uRow = ds.FENSALIX_ActionDataUpdate(0)
		uRow.ActionDataUpdateName = ActionUpdateName
		' Reading row 0 directly means the copy must already hold an update row. The renamed row
		' is stamped with the current user as creator. Every row in every table then gets a fresh
		' GUID key and is marked Added, so the copy is stored as a new action rather than
		' overwriting the source.
		uRow.CreatedBy = GetCurrentUserName()

		For Each t As Data.DataTable In ds.Tables
			FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(t)
			FENSALIXDataSetLibrary.MarkRowsAsAdded(t)
		Next

		Return ds
	End Function

	''' <summary>
	''' A Nothing definition fails the check before anything is stored or cleared. A valid one is
	''' kept, and the set restarts with one update row pointing at its DataSourceID.
	''' </summary>
	Public Sub InitialiseDataAction(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet)
		FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")

		m_dsDefinition = DataSourceDefinition

		InitialiseDataActionAddRow(m_dsDefinition.DataSourceRow.DataSourceID)
	End Sub

	Public Sub InitialiseDataActionAddRow(ByVal DataSourceID As Guid?)
		Dim uRow As FENSALIX_ActionDataUpdateRow

		' Clearing every table drops any earlier update row and its column rows, leaving exactly
		' one update row afterwards.
		Me.Clear()
		uRow = Update.NewRow
		uRow.DataSourceID = DataSourceID
		Update.AddRow(uRow)
	End Sub

	Public Function GetDataSourceDefinition() As FENSALIXDataSourceDataSet
		FENSALIXCheck.CheckCondition(FENSALIX_ActionDataUpdate.Count > 0, "Must have 1 main FENSALIX_ActionDataUpdate row in a DataView dataset")
		FENSALIXCheck.CheckCondition(Not FENSALIX_ActionDataUpdate(0).IsNull(FENSALIX_ActionDataUpdate.DataSourceIDColumn.ColumnName), "Main FENSALIX_ActionDataUpdate row must have a DataSourceID set")

		' Once cached, the definition is not read again. Changing DataSourceID on row 0 later
		' still returns the earlier definition.
		If m_dsDefinition Is Nothing Then
			m_dsDefinition = FENSALIXMetaData.GetDataSource(FENSALIX_ActionDataUpdate(0).DataSourceID.Value, UserProps, Nothing)
		End If

		Return m_dsDefinition
	End Function

	''' <summary>
	''' Loads the update row whose primary key matches, then its column rows through the set's
	''' relations.
	''' </summary>
	Public Sub Load(ByVal ActionDataUpdateID As Guid)
		Dim v As FENSALIXDataViewDataSet

		v = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(FENSALIX_ActionDataUpdate, ActionDataUpdateID, True)
		FENSALIX_ActionDataUpdate.TableAdapter.Load(FENSALIX_ActionDataUpdate, v)
		LoadRelatedChildData(FENSALIX_ActionDataUpdate)
	End Sub

	''' <summary>
	''' The ID is used as the ActionDataUpdate primary key. The action and its children are loaded,
	''' the children deleted, and then the main row is deleted through a new single-key view.
	''' </summary>
	Public Shared Sub DeleteDataView(ByVal DataViewID As Guid)
		Dim ds As New FENSALIXActionDataUpdateDataSet

		ds.Load(DataViewID)
		ds.DeleteAllRelatedChildData()
		ds.FENSALIX_ActionDataUpdate.TableAdapter.Delete(ds.FENSALIX_ActionDataUpdate, FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(ds.FENSALIX_ActionDataUpdate, DataViewID, True))
	End Sub

	Public Overridable Sub EnsureReferencedColumnsAreAddedToView(ByVal v As FENSALIXDataViewDataSet)
		Call Me.FENSALIX_ActionDataUpdateColumn.EnsureReferencedColumnsAreAddedToView(v)
	End Sub

End Class

Public Class FENSALIXActionDataUpdateDataSet(Of T As FENSALIXDataTable)
	Inherits FENSALIXActionDataUpdateDataSet

	Protected m_t As T

	Public Sub New()
		MyBase.New()

		' Unlike the base parameterless constructor, this one starts the set with an update row
		' for T's data source.
		InitialiseDataActionForDataSource()
	End Sub

	Public Function GetUpdateTable() As T
		' T is created once, on first use, and reused after that. The second check copies
		' UserProps again if they were Nothing when T was built.
		If m_t Is Nothing Then
			m_t = FENSALIXObjectFactory.CreateObject(Of T)(Me)
			m_t.UserProps = Me.UserProps
		End If

		If m_t.UserProps Is Nothing Then
			m_t.UserProps = Me.UserProps
		End If

		Return m_t
	End Function

	Public Sub InitialiseDataActionForDataSource()
		Dim dsUpdate As T

		dsUpdate = Me.GetUpdateTable
		If dsUpdate IsNot Nothing Then
			Call InitialiseDataActionAddRow(dsUpdate.DataSourceID)
		End If
	End Sub

End Class
