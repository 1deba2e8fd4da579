' Keeps one shared, lazily loaded table that maps each OLE DB data source, keyed by logical
' database name and data source ID, to a generated physical table name and the file modification
' time last recorded for it. Callers ask GetOLEDBDataStatus whether loaded data still matches the
' source file, record a new time with SetOLEDBDataSourcesLastUpdateTime after loading, and drop
' the physical table with DeletePhysicalDataTableForOLEDBDataSource. Every method that reads or
' changes the cached table holds m_Lock, and each lookup first saves the table to the database
' once the configured interval has passed. A row created on first lookup has no time, so that data
' source reads as out of date until a time is set. CCCOLEDBDataStatus carries the result back to
' the caller.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Guid


Public Class CCCOLEDBDataLibrary

  ''' <summary>
  ''' Update every x seconds.
  ''' </summary>
  Public Shared Property AutoSyncAfterThisTimeSeconds As Integer? = 300
  ''' <summary>
  ''' If True, then every time data is updated, the data gets saved.
  ''' </summary>
  Public Shared Property AutoSyncAfterEachUpdate As Boolean = False


  ''' <summary>
  ''' A Nothing interval turns timed syncing off. Otherwise, with an interval of 300, a table last
  ''' updated 299 seconds ago gives False and one updated 300 seconds ago gives True. Reading
  ''' OLEDBUpdatesTable here can itself load the table.
  ''' </summary>
  Private Shared Function ShouldSyncDataBeforeAscending() As Boolean
    If AutoSyncAfterThisTimeSeconds Is Nothing Then Return False
    If OLEDBUpdatesTable.DateTimeLastUpdatedFromDatabase Is Nothing Then Return True
    Dim recDiff As TimeSpan = FENSALIXDateTimeLibrary.UtcNow.Subtract(OLEDBUpdatesTable.DateTimeLastUpdatedFromDatabase.Value)
    Return recDiff.TotalSeconds >= AutoSyncAfterThisTimeSeconds.Value
  End Function


  ''' <summary>
  ''' Nothing means the table has not been loaded yet, or was discarded or failed to load; the
  ''' property below fills it on demand.
  ''' </summary>
  Private Shared m_tblOLEDBUpdates As FENSALIX_DataSource_OLEDBUpdateDataTable = Nothing
  Private Shared ReadOnly Property OLEDBUpdatesTable As FENSALIX_DataSource_OLEDBUpdateDataTable
    Get
      Try
        ' On failure the cache is reset before rethrowing, so the next access tries the load again
        ' rather than keeping a half-loaded table.
        If m_tblOLEDBUpdates Is Nothing Then
          m_tblOLEDBUpdates = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OLEDBUpdateDataTable)()
          m_tblOLEDBUpdates.LoadOLEDBUpdatesData()
        End If

        Return m_tblOLEDBUpdates

      Catch caughtExc As Exception
        ' On error, we are not able to read from OLEDBUpdate table.
        ' Thus, we reset to nothing so we can try again later.
        m_tblOLEDBUpdates = Nothing
        Throw
      End Try
    End Get
  End Property

  Private Shared ReadOnly m_Lock As New Object

  ''' <summary>
  ''' Only clears the cache, without syncing first, so the next access reloads from the database.
  ''' </summary>
  Public Shared Sub DiscardLoadedDataAndReloadFromDatabase()
    SyncLock m_Lock
      m_tblOLEDBUpdates = Nothing
    End SyncLock
  End Sub
  ''' <summary>
  ''' If there is a problem with the database connectivity and this cannot be done,
  ''' the code will execute without errors and will upload your updates when you
  ''' can next connect to the database, or when this gets re-run.
  ''' </summary>
  Public Shared Sub SyncOLEDBUpdatesWithDatabase()

    ' SyncLock is re-entrant on the same thread, so this is safe to call from the other locked
    ' methods here.
    SyncLock m_Lock
      If Not FENSALIXFeatures.AllowOLEDBDataSources Then Exit Sub

      ' A table that was never loaded has nothing to save, so it is skipped rather than loaded.
      If m_tblOLEDBUpdates IsNot Nothing Then
        ' Errors are swallowed so callers carry on; the changes stay in the table and go up on the
        ' next successful call.
        Try
          m_tblOLEDBUpdates.SyncOLEDBUpdatesWithDatabase()

        Catch caughtExc As Exception
          ' If this does not work, we attempt it at the next opportunity.
        End Try
      End If
    End SyncLock

  End Sub
  Private Shared Function GenerateOLEDBPhysicalTableName() As String
    ' The GUID's default text has hyphens but no braces; removing them leaves 32 hex digits,
    ' giving a 43-character name that is unique per row.
    Return "CCCt_OLEDB_" & System.Guid.NewGuid().ToString().Replace("{", "").Replace("}", "").Replace("-", "")
  End Function

  Private Shared Function FindOLEDBUpdateRow(ByVal LogicalDatabaseName As String, ByVal DataSourceID As System.Guid) As FENSALIX_DataSource_OLEDBUpdateRow

    ' Saves pending changes at most once per interval before the lookup.
    If ShouldSyncDataBeforeAscending() Then SyncOLEDBUpdatesWithDatabase()

    Return OLEDBUpdatesTable.FindRow(LogicalDatabaseName, DataSourceID)

  End Function

  ''' <summary>
  ''' Compares down to the whole second only, so 10:15:30.200 and 10:15:30.900 count as equal;
  ''' milliseconds and Kind are ignored.
  ''' </summary>
  Private Shared Function AreDatesEqual(ByVal Date1 As Date, ByVal Date2 As Date) As Boolean
    Return Date1.Day = Date2.Day AndAlso
           Date1.Month = Date2.Month AndAlso
           Date1.Year = Date2.Year AndAlso
           Date1.Hour = Date2.Hour AndAlso
           Date1.Minute = Date2.Minute AndAlso
           Date1.Second = Date2.Second
  End Function

  Private Shared Function GetLogicalDatabaseName(ByVal rowDataSource As FENSALIX_DataSourceRow) As String

    ' Use the Primary database if this one is blank (old style)
    Dim LogicalDBName As String = rowDataSource.DatabaseName
    ' Rows without a database name are keyed under the main system database's logical name, so
    ' they still find their update row.
    If FENSALIXBlankLibrary.IsBlank(LogicalDBName) Then LogicalDBName = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName

    Return LogicalDBName

  End Function

  Public Shared Sub SetOLEDBDataSourcesLastUpdateTime(ByVal dst As FENSALIXDataSourceDataSet, ByVal ActualOLEDBFileLastModifiedTimeUTC As Date)

    SyncLock m_Lock
      If Not FENSALIXFeatures.AllowOLEDBDataSources Then Exit Sub

      FENSALIXCheck.CheckNotNothing(dst, NameOf(dst))
      FENSALIXCheck.CheckCondition(dst.IsOLEDB, "Not an OLEDB data source")

      Dim strLogicalDBName As String = GetLogicalDatabaseName(dst.DataSourceRow)
      Dim gidDataSource As System.Guid = dst.DataSourceRow.DataSourceID.Value

      Dim rowOLEDBUpdate As FENSALIX_DataSource_OLEDBUpdateRow = FindOLEDBUpdateRow(strLogicalDBName, gidDataSource)

      ' An existing row keeps its physical table name and only gets the new time; a missing row is
      ' created with a fresh name.
      If rowOLEDBUpdate IsNot Nothing Then

        rowOLEDBUpdate.OLEDBFileLastUpdatedUTC = ActualOLEDBFileLastModifiedTimeUTC

      Else

        OLEDBUpdatesTable.AddNewRow(GenerateOLEDBPhysicalTableName, strLogicalDBName, gidDataSource, ActualOLEDBFileLastModifiedTimeUTC)

      End If

      If AutoSyncAfterEachUpdate Then SyncOLEDBUpdatesWithDatabase()

    End SyncLock

  End Sub

  Public Shared Function GetOLEDBDataStatus(ByVal dst As FENSALIXDataSourceDataSet, ByVal ActualOLEDBFileLastModifiedTimeUTC As System.Nullable(Of DateTime)) As CCCOLEDBDataStatus
    SyncLock m_Lock
      ' Callers get Nothing, not a status, when OLE DB data sources are turned off.
      If Not FENSALIXFeatures.AllowOLEDBDataSources Then Return Nothing

      FENSALIXCheck.CheckNotNothing(dst, NameOf(dst))
      FENSALIXCheck.CheckCondition(dst.IsOLEDB, "Not an OLEDB data source")

      Dim strLogicalDBName As String = GetLogicalDatabaseName(dst.DataSourceRow)
      Dim gidDataSource As System.Guid = dst.DataSourceRow.DataSourceID.Value

      Dim rowOLEDBUpdate As FENSALIX_DataSource_OLEDBUpdateRow = FindOLEDBUpdateRow(strLogicalDBName, gidDataSource)

      If rowOLEDBUpdate IsNot Nothing Then

        If rowOLEDBUpdate.OLEDBFileLastUpdatedUTC IsNot Nothing Then
          ' Up to date only when both the recorded and the actual time exist and match to the
          ' second; a Nothing actual time always reads as stale.
          If ActualOLEDBFileLastModifiedTimeUTC IsNot Nothing AndAlso
             AreDatesEqual(rowOLEDBUpdate.OLEDBFileLastUpdatedUTC.Value, ActualOLEDBFileLastModifiedTimeUTC.Value) Then
            Return New CCCOLEDBDataStatus(True, ActualOLEDBFileLastModifiedTimeUTC, rowOLEDBUpdate.OLEDBPhysicalTableName)
          Else

            Return New CCCOLEDBDataStatus(False, ActualOLEDBFileLastModifiedTimeUTC, rowOLEDBUpdate.OLEDBPhysicalTableName)
          End If
        Else

          ' Data source is empty so should never be considered as up to date because
          ' it's not there.
          Return New CCCOLEDBDataStatus(False, ActualOLEDBFileLastModifiedTimeUTC, rowOLEDBUpdate.OLEDBPhysicalTableName)
        End If
      Else

        ' Add a row with the lastupdate time as nothing, indicating that no data has been loaded.
        rowOLEDBUpdate = OLEDBUpdatesTable.AddNewRow(GenerateOLEDBPhysicalTableName(), strLogicalDBName, gidDataSource, Nothing)
        ' The new row's physical table name is reserved now, so later loads and lookups use this
        ' same table.
        Dim objOLEDBStatus As New CCCOLEDBDataStatus(False, ActualOLEDBFileLastModifiedTimeUTC, rowOLEDBUpdate.OLEDBPhysicalTableName)

        If AutoSyncAfterEachUpdate Then SyncOLEDBUpdatesWithDatabase()

        Return objOLEDBStatus

      End If
    End SyncLock

  End Function

  Public Shared Function GetOLEDBPhysicalTableName(ByVal dst As FENSALIXDataSourceDataSet) As String
    Return GetOLEDBPhysicalTableName(dst.DataSourceRow, True)
  End Function
  ''' <summary>
  ''' Deletion passes False so that finding the table to drop never creates an update row.
  ''' </summary>
  Private Shared Function GetOLEDBPhysicalTableName(ByVal DataSourceRow As FENSALIX_DataSourceRow, ByVal AddOLEDBUpdateRowIfNotExists As Boolean) As String
    SyncLock m_Lock
      If Not FENSALIXFeatures.AllowOLEDBDataSources Then Return Nothing

      Dim strLogicalDBName As String = GetLogicalDatabaseName(DataSourceRow)
      Dim gidDataSource As System.Guid = DataSourceRow.DataSourceID.Value

      Dim rowOLEDBUpdate As FENSALIX_DataSource_OLEDBUpdateRow = FindOLEDBUpdateRow(strLogicalDBName, gidDataSource)

      If rowOLEDBUpdate Is Nothing AndAlso
         AddOLEDBUpdateRowIfNotExists Then

        ' Add a row with the lastupdate time as nothing, indicating that no data has been loaded.
        rowOLEDBUpdate = OLEDBUpdatesTable.AddNewRow(GenerateOLEDBPhysicalTableName(), strLogicalDBName, gidDataSource, Nothing)
        If AutoSyncAfterEachUpdate Then SyncOLEDBUpdatesWithDatabase()

      End If

      ' Reached only when no row exists and none was to be added.
      If rowOLEDBUpdate Is Nothing Then
        Return Nothing
      End If

      Return rowOLEDBUpdate.OLEDBPhysicalTableName

    End SyncLock
  End Function


  ''' <summary>
  ''' Expects exactly two escaped parts and returns the second; anything else throws through
  ''' CheckCondition.
  ''' </summary>
  Public Shared Function GetOLEDBSourceNameFromDataSourceName(ByVal DataSourceName As String) As String
    Dim arrValues() As String = FENSALIXStringEscapingLibrary.SplitString(DataSourceName)
    FENSALIXCheck.CheckCondition(arrValues IsNot Nothing AndAlso arrValues.Length = 2, "Invalid OLE DB data source name, " & DataSourceName)
    Return arrValues(1)
  End Function

  ''' <summary>
  ''' Empty source name gives Nothing. With file path "Sales.xlsx" and source "Sheet1" it returns
  ''' the escaped join of "Sales" and "Sheet1", which GetOLEDBSourceNameFromDataSourceName splits
  ''' back apart; without a usable file name it returns the source name alone.
  ''' </summary>
  Public Shared Function GetDataSourceNameFromGetFromOLEDBSourceName(ByVal OLEDBSourceName As String, ByVal OLEDBFilePath As String) As String

    If Len(OLEDBSourceName) = 0 Then Return Nothing

    If Len(OLEDBFilePath) > 0 Then

      Dim strOLEDBFileName As String = System.IO.Path.GetFileNameWithoutExtension(OLEDBFilePath)

      If Len(strOLEDBFileName) > 0 Then
        Return FENSALIXStringEscapingLibrary.ConcatenateString({strOLEDBFileName, OLEDBSourceName})
      Else

        Return OLEDBSourceName
      End If
    Else

      Return OLEDBSourceName
    End If

  End Function

  Public Shared Sub DeletePhysicalDataTableForOLEDBDataSource(ByVal DataSourceRow As FENSALIX_DataSourceRow)

    ' Each early exit below leaves quietly: not an OLE DB source, no connection info, or no update
    ' row and so no known table.
    If DataSourceRow Is Nothing OrElse
       Not DataSourceRow.IsOLEDB Then Exit Sub

    Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceRow, False)
    If DBInfo Is Nothing Then Exit Sub

    Dim strPhysicalTableName As String = GetOLEDBPhysicalTableName(DataSourceRow, False)
    If Len(strPhysicalTableName) = 0 Then Exit Sub

    Dim SQLFormatter As CCCSQLLanguageFormatter = FENSALIXDataSourceDataSet.GetSQLFormatter(DBInfo)
    ' The name is cleaned and wrapped in the target database's identifier delimiters before going
    ' into the SQL text.
    Dim strResourceTableName As String = SQLFormatter.DBObjectEncloseCharBegin & SQLFormatter.CleanColumnCaption(strPhysicalTableName) & SQLFormatter.DBObjectEncloseCharEnd

    Dim strSQL As New System.Text.StringBuilder
    ' The existence check against sysobjects makes the drop do nothing when the table is already
    ' gone, so repeated deletes do not fail.
    strSQL.Append("IF EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[dbo].").Append(strResourceTableName).Append("') AND OBJECTPROPERTY(id, N'IsUserTable') = 1)")
    strSQL.Append(" BEGIN ")
    strSQL.Append("DROP TABLE ").Append(strResourceTableName)
    strSQL.Append(" END")

    Dim cmd As FENSALIXDataCommandLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCommandLibrary)()
    cmd.SetDBInfo(DBInfo)

    Dim parCommand As New FENSALIXDataCommandParameters(strSQL.ToString, DataAccess.CommandType.Text, Nothing, Nothing)

    cmd.CommandExecute(parCommand)

  End Sub

End Class


''' <summary>
''' Result of GetOLEDBDataStatus; IsDataUpToDate is also False when the row is new or has no
''' recorded time.
''' </summary>
Public Class CCCOLEDBDataStatus

  Public Sub New(ByVal IsDataUpToDate As Boolean, ByVal ActualOLEDBFileLastModifiedTimeUTC As DateTime?, ByVal OLEDBPhysicalTableName As String)
    Me.IsDataUpToDate = IsDataUpToDate
    Me.ActualOLEDBFileLastModifiedTimeUTC = ActualOLEDBFileLastModifiedTimeUTC
    Me.OLEDBPhysicalTableName = OLEDBPhysicalTableName
  End Sub

  Public Property IsDataUpToDate As Boolean
  Public Property ActualOLEDBFileLastModifiedTimeUTC As DateTime?
  Public Property OLEDBPhysicalTableName As String

End Class
