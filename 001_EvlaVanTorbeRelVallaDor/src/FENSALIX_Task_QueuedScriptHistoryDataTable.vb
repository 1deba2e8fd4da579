' Writes a finished queued script into a history table and deletes old history rows. Both shared
' methods create the table through FENSALIXObjectFactory rather than the obsolete public
' constructor, and persist through its TableAdapter. The table reports that no audit trail should
' be recorded.
Imports EvlaVan.TorbeRel.DataAccess
Imports EvlaVan.TorbeRel.BaseForms
Public Class FENSALIX_Task_QueuedScriptHistoryDataTable
	Inherits baseFENSALIX_Task_QueuedScriptHistoryDataTable

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The Boolean is never read; it only gives derived code a constructor that avoids the Obsolete
	''' warning.
	''' </summary>
	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.new
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' Copies the queued row's identifiers, script and creation fields into one new history row and
	''' saves it at once; ErrorText is set only when the status is Errors.
	''' </summary>
	Public Shared Sub AddFinishedQueuedTaskToHistory(rowQueuedScript As FENSALIX_Task_QueuedScriptRow, StartDate As Date, CompleteStatus As TaskStatus, strErrorMessage As String, strInfoMessage As String)
		FENSALIXCheck.CheckNotNothing(rowQueuedScript, "row")
		Dim tblHistory As FENSALIX_Task_QueuedScriptHistoryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedScriptHistoryDataTable)()
		Dim rowHistory As FENSALIX_Task_QueuedScriptHistoryRow = CType(tblHistory.NewRowWithDefaults(), FENSALIX_Task_QueuedScriptHistoryRow)
		With rowHistory
			.QueuedTaskHistoryID = rowQueuedScript.QueuedTaskHistoryID
			.ScriptDefinitionID = rowQueuedScript.ScriptDefinitionID
			.ConfiguredTaskID = rowQueuedScript.ConfiguredTaskID
			.ScriptName = rowQueuedScript.ScriptName
			.QueuedDate = rowQueuedScript.CreatedDate.GetValueOrDefault
			.CreatedBy = rowQueuedScript.CreatedBy
			.StartDate = StartDate
			.EndDate = FENSALIXDateTimeLibrary.Now
			' Duration is in whole minutes from StartDate to the EndDate set just above, so that
			' assignment must come first.
			.Duration = DateDiff(DateInterval.Minute, StartDate, .EndDate.GetValueOrDefault)
			.RowPrimaryKeyValue = rowQueuedScript.RowPrimaryKeyValue
			.RowDescription = rowQueuedScript.RowDescription
			.DataSourceLinkID = rowQueuedScript.DataSourceLinkID
			.Script = rowQueuedScript.Script
			.StatusID = CompleteStatus
			.InfoText = strInfoMessage
			.QueuedTaskID = rowQueuedScript.QueuedTaskID
			If CompleteStatus = TaskStatus.Errors Then
				.ErrorText = strErrorMessage
			End If
		End With
		tblHistory.Rows.Add(rowHistory)
		tblHistory.TableAdapter.Save(tblHistory)
	End Sub

	''' <summary>
	''' Deletes history whose EndDate is earlier than the current time minus the given months; for
	''' example, 6 removes rows that ended more than six months ago.
	''' </summary>
	Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional UserProps As FENSALIXUserProps = Nothing)
		Dim tblHistory As FENSALIX_Task_QueuedScriptHistoryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedScriptHistoryDataTable)()
		tblHistory.UserProps = UserProps
		Dim dvHistory As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblHistory)
		With dvHistory
			.Columns.AddAllColumns(False, False)
			.Filters.SetColumnFilter(tblHistory.EndDateColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
		End With
		' The view's filter chooses what is deleted; the table itself is never filled here.
		tblHistory.TableAdapter.Delete(tblHistory, dvHistory)
	End Sub

End Class
