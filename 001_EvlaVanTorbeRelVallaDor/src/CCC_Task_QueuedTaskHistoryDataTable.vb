''' <summary>
''' Holds finished queued tasks as history rows, with the audit trail switched off. The
''' parameterless constructor is marked Obsolete so that instances come from CCCObjectFactory, which
''' both shared methods use. CopyFinishedQueuedTaskToHistory builds one history row from a queued
''' task row. It reuses the task's ID, and it uses the current time as the start when none was
''' recorded. The message goes to ErrorMessage or WarningMessage according to the status. It then
''' saves the row, logging validation failures and rethrowing any other exception. DeleteOlderData
''' deletes entries whose EndedDate is before now minus the given months; for example, 6 removes
''' entries that ended more than six months ago.
''' </summary>
Public Class CCC_Task_QueuedTaskHistoryDataTable
  Inherits baseCCC_Task_QueuedTaskHistoryDataTable

#Region " Constructors "

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
    'this is accessable only in object factory
  End Sub
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    'this is for baseFabric DataTables
  End Sub
#End Region

#Region " Audit History "
  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

  Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
    Get
      Return False
    End Get
  End Property

#End Region
#Region " Public Static Methods "

	Public Shared Sub CopyFinishedQueuedTaskToHistory(rowQueuedTask As CCC_Task_QueuedTaskRow, CompleteStatus As TaskStatus, TraceMessage As String, strStatusSummaryMessage As string,strErrorWarningMessage As string)

		CCCCheck.CheckNotNothing(rowQueuedTask, "row")

		Dim UserProps = rowQueuedTask.Table.UserProps()

		Dim dt As CCC_Task_QueuedTaskHistoryDataTable =  CCCObjectFactory.CreateObject(Of CCC_Task_QueuedTaskHistoryDataTable)()
		dt.UserProps = UserProps
		Dim row As CCC_Task_QueuedTaskHistoryRow = dt.NewRowWithDefaults

		With row
		 .QueuedTaskHistoryID = rowQueuedTask.QueuedTaskID
		 .Description = CCC_Task_ConfiguredTaskDataTable.GetConfiguredTasksDescription(rowQueuedTask.ConfiguredTaskID.GetValueOrDefault(), UserProps)
		 .QueuedDate = rowQueuedTask.CreatedDate.GetValueOrDefault()
		 .CreatedBy = rowQueuedTask.CreatedBy
		 .StartedDate =CType(IIf(not rowQueuedTask.StartedDate.HasValue,CCCDateTimeLibrary.Now,rowQueuedTask.StartedDate.GetValueOrDefault()), Date?)
		 .EndedDate = CCCDateTimeLibrary.Now
		 .ConfiguredTaskID = rowQueuedTask.ConfiguredTaskID.GetValueOrDefault()
		 .Duration = rowQueuedTask.Duration
		 .StatusID = CompleteStatus
			.StatusSummaryText = strStatusSummaryMessage
			.TraceMessage = TraceMessage
			.RowPrimaryKeyValue = rowQueuedTask.RowPrimaryKeyValue
			.RowDescription = rowQueuedTask.RowDescription

			If CompleteStatus = TaskStatus.Errors Then
				.ErrorMessage = strErrorWarningMessage
			End If
			If CompleteStatus = TaskStatus.Warnings Then
				.WarningMessage = strErrorWarningMessage
			End If
		End With

		dt.Rows.Add(row)
		Try
			dt.TableAdapter.Save(dt)
		Catch ex As CCCDataValidationException
			'data validation failure -while error saving task at least primary key, description, and trace and duration should come across
			CCCApplicationLoggingLibrary.WriteExceptionToEventLog(ex, "Exception saving queued task to queued task history")
		Catch ex As Exception
			Throw
		End Try
	End Sub


  Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional ByVal UserProps As CCCUserProps = Nothing)

    'Check the Task History for entries older than specific time, and delete them.
    Dim thisDT = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedTaskHistoryDataTable)()
    thisDT.UserProps = UserProps
    Dim dv = CCCDataViewDataSet.CreateDataView(thisDT)

    With dv
      .Columns.AddAllColumns(False, False)
      .Filters.SetColumnFilter(thisDT.EndedDateColumn, CCCDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)

    End With

    thisDT.TableAdapter.Delete(thisDT, dv)

  End Sub


#End Region

End Class
