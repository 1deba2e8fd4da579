' Customises the audit-trail table. It keeps its own changes out of the audit trail, reports no
' modified-by or modified-date columns, and skips data-driven validation. It also allows caching
' only for small loads. DeleteOlderData builds a data view filtered on ModifiedOn and passes it to
' the table adapter's Delete. AddConditionalFormatting adds colour rules to a caller's view, keyed
' on ChangeType, WasUpdated and MissingRecords.
Imports System.ComponentModel
Imports System.Drawing

Public Class FENSALIX_AuditTrailDataTable
	Inherits baseFENSALIX_AuditTrailDataTable
	''' <summary>
	''' Do not call this method as it will void table security checks.  Only use in Class Factory.
	''' </summary>
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
	End Sub
	''' <summary>
	''' The Boolean is ignored. This overload lacks the Obsolete attribute, so derived or factory
	''' code can construct the table without the warning.
	''' </summary>
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
	End Sub
	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
		' Add Custom Code Here.
	End Sub

	Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal View As FENSALIXDataViewDataSet)
		MyBase.AddColumnsForLoadingRowToEdit(View)
		' Editing a row needs these four columns even when the caller's view did not select them.
		View.Columns.EnsureColumnsAreSelected(False, False, ChangeTypeDescriptionColumn, WasUpdatedColumn, ChangeTypeColumn,MissingRecordsColumn)
	End Sub
	Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
		Get
			' Returning False means edits to audit rows do not create audit rows of their own.
			Return False
		End Get
	End Property
	Public Overrides Function GetCanCache As Boolean
		' Both limits must hold. With RowLoadLimit 500 the table is not cached even if only 10
		' rows are loaded, and with 300 loaded rows it is not cached either.
		Return (Me.RowLoadLimit <= 250) AndAlso (Me.Rows.Count <= 250)
	End Function
       Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Int32, Optional UserProps As FENSALIXUserProps = Nothing)

           Dim DeleteAudit = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AuditTrailDataTable)()
		DeleteAudit.UserProps = UserProps
           Dim DeleteDataView = FENSALIXDataViewDataSet.CreateDataView(DeleteAudit)
           With DeleteDataView
               .Columns.AddAllColumns(False, False)
			' The filter matches rows whose ModifiedOn is earlier than now minus the given months.
			' With 6, rows last modified more than six months ago are deleted, and with 0
			' everything older than now is deleted.
			.Filters.SetColumnFilter(DeleteAudit.ModifiedOnColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
           End With

		Dim CommandTimeoutFactor as single  = DeleteAudit.TableAdapter.CommandTimeoutFactor
		' This raises the adapter's timeout factor to at least 10 for a possibly large delete. A
		' factor of 2 becomes 10, and 15 stays 15.
		DeleteAudit.TableAdapter.CommandTimeoutFactor = Math.Max(CommandTimeoutFactor, 10)
           DeleteAudit.TableAdapter.Delete(DeleteAudit, DeleteDataView)

       End Sub
	Public Overrides Function FindModifiedByAuditColumn() As FENSALIXDataColumn
		Return Nothing
	End Function
	Public Overrides Function FindModifiedDateAuditColumn() As FENSALIXDataColumn
		Return Nothing
	End Function

	Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
		Return New FENSALIXBrokenRulesList
	End Function
	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row as FENSALIXDataRow)
		' Add Custom Code Here.
	End Sub

	Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn(), ByVal LinkedColumnsNeeded As FENSALIXDataColumn())
		' Add Custom Code Here.
	End Sub
	Public Shared Sub AddConditionalFormatting(ByVal t As FENSALIX_AuditTrailDataTable, ByVal v as FENSALIXDataViewDataSet)
		v.Columns.EnsureColumnsAreSelected(False, False, t.WasUpdatedColumn, t.MissingRecordsColumn, t.ChangeTypeColumn)
		Dim DeletedView = FENSALIXDataViewDataSet.CreateDataView(t)
		DeletedView.Filters.SetColumnFilter(t.ChangeTypeColumn, AuditTrailChangeType.Deleted)
		v.Formats.AddRow(Color.Transparent, Color.Gray, False, False, False, DeletedView, String.Empty)
		Dim MissingView = FENSALIXDataViewDataSet.CreateDataView(t)
		With MissingView.Filters
			.StartBracketBlock()
			' The bracket makes the two And rows bind together before the Or. The red rule matches
			' rows that are (updated and not deleted) or have missing records.
			.AddRow(LogicAndOr.And, t.WasUpdatedColumn, FilterOperator.OperatorEquals, True, False)
			.AddRow(LogicAndOr.And, t.ChangeTypeColumn, FilterOperator.OperatorNotEquals, CInt(AuditTrailChangeType.Deleted), False)
			.EndBracketBlock()
			.AddRow(LogicAndOr.Or, t.MissingRecordsColumn, FilterOperator.OperatorEquals, True, False)
		End With
		v.Formats.AddRow(Color.Transparent, Color.Red, False, False, False, MissingView, String.Empty)
	End Sub

End Class
