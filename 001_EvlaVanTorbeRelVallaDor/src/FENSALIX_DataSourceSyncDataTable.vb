' Loads the sync-tracking row for one data source, or creates it, and saves it back with a
' timestamp. SyncGetLastSyncRow loads a new table filtered on the data source ID and adds a new
' row when none matches. SyncSaveLastSyncRow fills in the time if it is unset, then bulk-writes
' the rows of that row's table.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Public Class FENSALIX_DataSourceSyncDataTable
	Inherits baseFENSALIX_DataSourceSyncDataTable

#Region " Constructor "
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub
#End Region

#Region " JustBuiltSelectCommandText "
	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		' modify the CommandText to your liking
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub
#End Region

#Region " SyncGetLastSyncRow "
   Public Shared Function SyncGetLastSyncRow(
		 DataSourceID As Guid,
		 UserProps As FENSALIXUserProps) As FENSALIX_DataSourceSyncRow

      Dim dt As FENSALIX_DataSourceSyncDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceSyncDataTable)()
      dt.UserProps = UserProps
      Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

      dv.Columns.AddAllColumns(False, False)
      dv.Filters.Clear()
      dv.Filters.SetColumnFilter(
         dt.DataSourceIDColumn,
         DataSourceID,
         FilterOperator.OperatorEquals)

      dt.TableAdapter.Load(dt, dv)

      ' The loaded rows are matched again on DataSourceID in memory, and the first match is
      ' returned.
      Dim rowDataSourceSync As FENSALIX_DataSourceSyncRow = (From r In dt.Select()
                               Where r.DataSourceID.Equals(DataSourceID)).FirstOrDefault()
      ' When no row is stored, a row with a new ID is added to the table, so a later
      ' SyncSaveLastSyncRow writes it as new.
      If rowDataSourceSync Is Nothing Then
         rowDataSourceSync = dt.NewRow()
         rowDataSourceSync.DataSourceSyncID = Guid.NewGuid()
         rowDataSourceSync.DataSourceID = DataSourceID
         dt.AddRow(rowDataSourceSync)
      End If

      Return rowDataSourceSync

   End Function
#End Region

#Region " SyncSaveLastSyncRow "
   Public Overridable Sub SyncSaveLastSyncRow(ByVal Row As FENSALIX_DataSourceSyncRow)

      ' An existing LastSyncTime is kept; only an empty one is set to now.
      If Not Row.LastSyncTime.HasValue Then
         Row.LastSyncTime = FENSALIXDateTimeLibrary.Now()
      End If

      Dim table As FENSALIX_DataSourceSyncDataTable = Row.Table
      ' Saves the rows that the table's GetCCCDataRows yields, passing the whole table rather than
      ' Row alone.
      table.TableAdapter.BulkInsertOrReplace(table, table.GetCCCDataRows().ToArray(), Nothing, Nothing)

	End Sub
#End Region

End Class
