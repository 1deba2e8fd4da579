''' <summary>
''' Keeps the per-user and shared default-view records in step with a data view row, and gives new
''' records fixed defaults. UpdateDefaultViewFromViewRow decides which of the two users to process.
''' For each one, UpdateDefaultViewFromViewRow_Sub loads that user's matching records, then creates
''' or deletes one so the stored state follows the requested flag.
''' </summary>
Public Class FENSALIX_DataView_DefaultViewDataTable
	Inherits baseFENSALIX_DataView_DefaultViewDataTable

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The flag is never read. Derived classes call this overload to reach the base constructor
	''' without the obsolete warning of the public one.
	''' </summary>
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public Shared Sub UpdateDefaultViewFromViewRow(MainViewRow As FENSALIX_DataViewRow, UseColumnChanged As Boolean)
		If Not UseColumnChanged OrElse FENSALIXDataSetLibrary.HasColumnValueChanged(MainViewRow, MainViewRow.Table.IsMyDefaultViewColumn) Then
			UpdateDefaultViewFromViewRow_Sub(MainViewRow, TorbeRelUser.CurrentSystemUserID, MainViewRow.IsMyDefaultView)
		End If

		' The shared pass also runs whenever the row is a shared default but not a shared view,
		' and isDefaultView is then forced to False. For example, IsSharedDefaultView True with
		' IsSharedView False deletes any shared default record instead of creating one.
		If Not UseColumnChanged OrElse FENSALIXDataSetLibrary.HasColumnValueChanged(MainViewRow, MainViewRow.Table.IsSharedDefaultViewColumn) OrElse (MainViewRow.IsSharedDefaultView AndAlso Not MainViewRow.IsSharedView) Then
			Dim isDefaultView As Boolean = MainViewRow.IsSharedDefaultView.GetValueOrDefault
			If MainViewRow.IsSharedDefaultView AndAlso Not MainViewRow.IsSharedView Then
				isDefaultView = False
			End If

			UpdateDefaultViewFromViewRow_Sub(MainViewRow, TorbeRelUser.SystemUserID_SharedView, isDefaultView)
		End If
	End Sub

	Private Shared Sub UpdateDefaultViewFromViewRow_Sub(MainViewRow As FENSALIX_DataViewRow, SystemUserID As Guid, IsDefaultView As System.Nullable(Of Boolean))
		Dim dt As FENSALIX_DataView_DefaultViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_DefaultViewDataTable)()
		dt.UserProps = MainViewRow.Table.UserProps

		Dim dataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(dt)
		dataSet.Columns.AddAllColumns()
		dataSet.Filters.SetColumnFilter(dt.DataViewIDColumn, MainViewRow.DataViewID)
		dataSet.Filters.SetColumnFilter(dt.SystemUserIDColumn, SystemUserID)

		dt.Load(dataSet)

		Dim row As FENSALIX_DataView_DefaultViewRow = dt.Select.FirstOrDefault
		' A null flag counts as False. Only the first matching record is examined, and when the
		' record and the flag already agree nothing is saved.
		If row Is Nothing AndAlso IsDefaultView.GetValueOrDefault Then
			row = dt.NewRow
			row.DataSourceID = MainViewRow.DataSourceID
			row.DataViewID = MainViewRow.DataViewID
			row.SystemUserID = SystemUserID
			row.IsFixed = False
			dt.AddRow(row)
			dt.Save()
		ElseIf row IsNot Nothing AndAlso Not IsDefaultView.GetValueOrDefault Then
			row.Delete()
			dt.Save()
		End If
	End Sub

	Public Shared Function GetDefaultViewTypeDescn(DataViewID As Guid, DataSourceID As Guid) As String
		Return FENSALIX_DataView_DefaultViewDataTableAdapter.GetDefaultViewTypeDescn(DataViewID, DataSourceID)
	End Function

	Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
		' Saving here also invalidates the cache of _FENSALIX_DataView.
		Return {DataSourceName, "_FENSALIX_DataView"}
	End Function

	''' <summary>
	''' The base defaults are applied first, so these two values override them.
	''' </summary>
	Public Overrides Sub CustomDefaultValues(Row As FENSALIX_DataView_DefaultViewRow)
		MyBase.CustomDefaultValues(Row)
		Row.IsFixed = False
		Row.ViewContext = Nothing
	End Sub

	Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
	End Sub

	Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
		Return Nothing
	End Function

End Class
