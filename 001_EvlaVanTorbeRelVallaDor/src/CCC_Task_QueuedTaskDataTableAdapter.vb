' Loads the next queued task and cancels queued tasks against the default database, each inside a
' CCCTransactionScope that is completed only after its command has run. GetNextQueuedTaskFromQueue
' fills the caller's table from a stored procedure, passing it the current time. CancelTasks hands
' the selected rows to BuildCancelSQL. That method turns the rows into one text batch, a DELETE
' followed by an UPDATE, which CancelTasks then runs as a single command.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_Task_QueuedTaskDataTableAdapter
  Inherits CCCDataTableAdapter

#Region " Load Methods "

  ''' <summary>
  ''' The table passed in is filled and then returned, so callers can reuse an existing instance.
  ''' The stopwatch times the whole call, including the transaction, for the trace message.
  ''' </summary>
  Public Function GetNextQueuedTaskFromQueue(tblQueuedTask As CCC_Task_QueuedTaskDataTable) As CCC_Task_QueuedTaskDataTable

    ' Get the next queued task to complete tasks
    Const ProcName As String = "_CCC_Task_GetNextQueuedTaskFromQueue"
    Dim time As Stopwatch = Stopwatch.StartNew()

    Using scope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)

      Dim params As New CCCDataCommandParameters(ProcName, CommandType.StoredProcedure, "_CCC_Task_QueuedTask", UserProps)

      params.AddParameter("@Now", CCCDateTimeLibrary.Now)

      DataCommandLibrary.CommandExecuteFillDataTable(params, tblQueuedTask)

      scope.Complete()
    End Using

    CCCTrace.TraceMessage("Loaded Next Queued Task from Database", time)

    Return (tblQueuedTask)
  End Function
#End Region
#Region " Save Methods "

  ''' <summary>
  ''' Each row adds one bracketed pair of filters to each view. For rows A and B, the delete filter
  ''' is (ID = A and Status = Pending) or (ID = B and Status = Pending). The update filter uses the
  ''' same IDs, but with Status not in the Complete, Running and Errors list.
  ''' </summary>
  Private Function BuildCancelSQL(rows As DataRow(), tblQueuedTask As CCC_Task_QueuedTaskDataTable) As String

    Dim DataViewDeleteQueuedTasks As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblQueuedTask)
    Dim DataViewUpdateQueuedTasks As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblQueuedTask)


    ' A comma-separated integer list used by the NotInList filter, so tasks already in one of
    ' these three states are left out of the update.
    Dim strCanceled As String = String.Format("{0},{1},{2}", CInt(TaskStatus.Complete), CInt(TaskStatus.Running), CInt(TaskStatus.Errors))

    For Each row As CCC_Task_QueuedTaskRow In rows

      DataViewDeleteQueuedTasks.Filters.StartBracketBlock()
      DataViewDeleteQueuedTasks.Filters.AddRow(LogicAndOr.[Or], tblQueuedTask.QueuedTaskIDColumn, FilterOperator.OperatorEquals, CType(row, CCC_Task_QueuedTaskRow).QueuedTaskID.GetValueOrDefault(), False)
      DataViewDeleteQueuedTasks.Filters.AddRow(LogicAndOr.[And], tblQueuedTask.StatusIDColumn, FilterOperator.OperatorEquals, CInt(TaskStatus.Pending), False)
      DataViewDeleteQueuedTasks.Filters.EndBracketBlock()

      DataViewUpdateQueuedTasks.Filters.StartBracketBlock()
      DataViewUpdateQueuedTasks.Filters.AddRow(LogicAndOr.[Or], tblQueuedTask.QueuedTaskIDColumn, FilterOperator.OperatorEquals, row.QueuedTaskID.GetValueOrDefault(), False)
      DataViewUpdateQueuedTasks.Filters.AddRow(LogicAndOr.[And], tblQueuedTask.StatusIDColumn, FilterOperator.OperatorNotInList, strCanceled, False)
      DataViewUpdateQueuedTasks.Filters.EndBracketBlock()
    Next row

    ' The writer is pointed at the default database before any SQL is built from it, which is the
    ' same database CancelTasks opens its scope on.
    SQLLanguageWriter.SetDBInfo(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)

    Dim strDelete As String = SQLLanguageWriter.BuildDeleteSQLForFilter(tblQueuedTask, DataViewDeleteQueuedTasks)

    ' The delete comes first in the returned batch, so pending rows with these IDs are removed
    ' before the update sets the remaining matching rows to Cancelling.
    Dim strWhereNotCanceled As String = SQLLanguageWriter.BuildWhereClause(DataViewUpdateQueuedTasks, True)

    'create sql for updating tasks
    Dim strUpdate As String = String.Format("UPDATE {0} SET {1}={2} {3}", _
                                  SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(tblQueuedTask.DataSourceDefinition.DataSourceRow.DataSourceName), _
                                  SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(tblQueuedTask.StatusIDColumn.ColumnName), _
                                  CInt(TaskStatus.[Cancelling]), _
                                  strWhereNotCanceled)

    'return complete Block - delete not started and update the rest
    Return strDelete & "; " & strUpdate

  End Function

  Public Sub CancelTasks(rows As DataRow(), tblQueuedTask As CCC_Task_QueuedTaskDataTable)

    CCCCheck.CheckNotNothing(tblQueuedTask, "tblQueuedTask")

    ' A null or empty row array does nothing and opens no transaction; only the table itself is
    ' checked as required.
    If Not rows Is Nothing AndAlso rows.Length > 0 Then

      Dim SQLDeactivate As String = BuildCancelSQL(rows, tblQueuedTask)


      Using scope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        ' The built batch goes in as the command text with CommandType.Text, so both statements
        ' run under the one transaction scope.
        Dim CommandParams As New CCCDataCommandParameters(SQLDeactivate, CommandType.Text, "_CCC_Task_QueuedTask", UserProps)
        DataCommandLibrary.CommandExecute(CommandParams)
        scope.Complete()
      End Using
    End If
  End Sub

  Public Overrides Sub Save(data As CCCDataTable, rows() As System.Data.DataRow)

    MyBase.Save(data, rows)

  End Sub


#End Region

End Class
