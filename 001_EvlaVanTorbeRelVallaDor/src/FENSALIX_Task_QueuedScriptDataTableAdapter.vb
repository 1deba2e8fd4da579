''' <summary>
''' Reads the next queued script and cancels chosen queued scripts, both against the default
''' database inside a transaction scope that is completed only after the command returns.
''' GetNextQueuedScriptFromQueue fills the caller's table through a stored procedure, traces the
''' elapsed time and returns that same table instance. CancelScripts checks the table is not
''' Nothing, does nothing for a null or empty row array, and otherwise runs one text command from
''' BuildCancelSQL. That command joins, with a semicolon, a DELETE of chosen rows whose StatusID is
''' 1 and an UPDATE setting StatusID to 8 on chosen rows whose StatusID is 0.
''' </summary>
Public Class FENSALIX_Task_QueuedScriptDataTableAdapter
	Inherits DataAccess.FENSALIXDataTableAdapter

	Public Function GetNextQueuedScriptFromQueue(tblQueuedScript As FENSALIX_Task_QueuedScriptDataTable) As FENSALIX_Task_QueuedScriptDataTable
		Const CmdText As String = "_FENSALIX_Task_GetNextQueuedScriptFromQueue"
		Dim p As DataAccess.FENSALIXDataCommandParameters
		Dim st As Stopwatch = Stopwatch.StartNew
		Using tran As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
			p = New DataAccess.FENSALIXDataCommandParameters(CmdText,
		 CommandType.StoredProcedure,
		 "_FENSALIX_Task_QueuedScript",
		 UserProps)
			DataCommandLibrary.CommandExecuteFillDataTable(p, tblQueuedScript)
			tran.Complete()
		End Using
		FENSALIXTrace.TraceMessage("Loaded Next Queued Script from Database", st)
		Return (tblQueuedScript)
	End Function

	Private Function BuildCancelSQL(rows() As DataRow, tblQueuedScript As FENSALIX_Task_QueuedScriptDataTable) As String
		Dim dv = FENSALIXDataViewDataSet.CreateDataView(tblQueuedScript)
		Dim dvStillRunning = FENSALIXDataViewDataSet.CreateDataView(tblQueuedScript)
		' Each row adds its own bracketed (ID AND status) block, ORed with the earlier ones, so
		' both views match only the selected rows. Each item must be a
		' FENSALIX_Task_QueuedScriptRow, or the loop throws InvalidCastException.
		For Each drRow As FENSALIX_Task_QueuedScriptRow In rows
			dv.Filters.StartBracketBlock()
			dv.Filters.AddRow(LogicAndOr.Or, tblQueuedScript.QueuedScriptIDColumn, FilterOperator.OperatorEquals, drRow.QueuedScriptID.GetValueOrDefault, False)
			dv.Filters.AddRow(LogicAndOr.And, tblQueuedScript.StatusIDColumn, FilterOperator.OperatorEquals, 1, False)
			dv.Filters.EndBracketBlock()
			dvStillRunning.Filters.StartBracketBlock()
			dvStillRunning.Filters.AddRow(LogicAndOr.Or, tblQueuedScript.QueuedScriptIDColumn, FilterOperator.OperatorEquals, drRow.QueuedScriptID.GetValueOrDefault, False)
			dvStillRunning.Filters.AddRow(LogicAndOr.And, tblQueuedScript.StatusIDColumn, FilterOperator.OperatorEquals, 0, False)
			dvStillRunning.Filters.EndBracketBlock()
		Next
		SQLLanguageWriter.SetDBInfo(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
		Dim strDeleteOld As String = SQLLanguageWriter.BuildDeleteSQLForFilter(tblQueuedScript, dv)
		Dim strWhereClause As String = SQLLanguageWriter.BuildWhereClause(dvStillRunning, True)
		Dim strUpdateStatus As String = String.Format("UPDATE {0} SET {1}={2} {3}",
		 SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(tblQueuedScript.DataSourceDefinition.DataSourceRow.DataSourceName),
		 SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(tblQueuedScript.StatusIDColumn.ColumnName),
		 8,
		 strWhereClause)
		Return strDeleteOld & "; " & strUpdateStatus
	End Function

	Public Sub CancelScripts(rows() As DataRow, tblQueuedScript As FENSALIX_Task_QueuedScriptDataTable)
		FENSALIXCheck.CheckNotNothing(tblQueuedScript, "tblQueuedScript")
		If rows IsNot Nothing AndAlso rows.Length > 0 Then
			Dim strSQL As String = BuildCancelSQL(rows, tblQueuedScript)

			Dim p As DataAccess.FENSALIXDataCommandParameters
			Using tran As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
				p = New DataAccess.FENSALIXDataCommandParameters(strSQL,
		   CommandType.Text,
		   "_FENSALIX_Task_QueuedScript",
		   UserProps)
				DataCommandLibrary.CommandExecute(p)
				tran.Complete()
			End Using
		End If
	End Sub

End Class
