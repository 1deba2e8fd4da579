''' <summary>
''' A typed table for action log entries that opts out of audit-trail recording and leaves its
''' metadata-default and linked-column hooks empty. Its shared DeleteOlderData builds a fresh table
''' and a view over all columns, filtered to ActionedDate earlier than now minus the given months.
''' It then raises the adapter's CommandTimeoutFactor to at least 10 and deletes the matching rows
''' through the table adapter. For example, 6 deletes entries before now.AddMonths(-6).
''' </summary>
Public Class CCC_ActionLogDataTable
	Inherits baseCCC_ActionLogDataTable

	<Obsolete("Use CCCObjectFactory to create this DataTable")> _
	Public Sub New()

	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)

	End Sub

	Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
		Get
			Return False
		End Get
	End Property

	Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional ByVal UserProps As CCCUserProps = Nothing)
		Dim dtActionLog As CCC_ActionLogDataTable = CCCObjectFactory.CreateObject(Of CCC_ActionLogDataTable)()
		dtActionLog.UserProps = UserProps

		Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtActionLog)
		With v
			.Columns.AddAllColumns(False, False)
			.Filters.SetColumnFilter(dtActionLog.ActionedDateColumn, CCCDateTimeLibrary.Now.AddMonths(0 - LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
		End With

		'temporarily increase the CommandTimeoutFactor to handle large deletes.
		Dim iFactor As Single = dtActionLog.TableAdapter.CommandTimeoutFactor
		dtActionLog.TableAdapter.CommandTimeoutFactor = Math.Max(iFactor, 10.0F)

		dtActionLog.TableAdapter.Delete(dtActionLog, v, True)
	End Sub

	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)

	End Sub

	Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)

	End Sub

End Class
