' Customizes a configured-task table: it fills defaults for new rows, shapes the lookups for three
' columns and offers shared helpers that fetch tasks by ID, trigger data source or description.
' Each shared helper follows the same order of steps: create a fresh table through
' FENSALIXObjectFactory, attach the optional user properties, build a data view with all columns
' and one column filter, then load through the table adapter before reading rows. CreateLookup
' always starts from the base lookup and then refilters, rebuilds or replaces it, depending on
' which column is asked for.
Option Explicit On
Option Infer Off
Imports System.Data
Imports System.Data.SqlClient

Public Class FENSALIX_Task_ConfiguredTaskDataTable
  Inherits baseFENSALIX_Task_ConfiguredTaskDataTable

  ''' <summary>
  ''' Public construction is flagged obsolete so that callers go through FENSALIXObjectFactory; the
  ''' body still runs the base constructor.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New
  End Sub

#Disable Warning BC42309 ' XML comment tag 'param' does not have a corresponding parameter on the related 'Sub New' declaration
  ''' <param name="ThisOverloadIgnoresObsoleteWarning">Unused</param>
  ''' <remarks>
  ''' When an obsolete error is encountered, you need to call the New() with a parameter - ThisOverloadIgnoresObsoleteWarning
  ''' This MUST be declared on an Overloaded New() constructor that is marked as Obsolete so we don't break
  ''' other existing code. It can be called falsely to ensure that Obsolete constructors can call FENSALIXObjectFactory Overloads without a Warning.</remarks>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    ' The base table's constructor is not obsolete, so it is called directly.
    MyBase.New()
  End Sub
#Enable Warning BC42309 ' XML comment tag 'param' does not have a corresponding parameter on the related 'Sub New' declaration

  ''' <summary>
  ''' Hands the generated select text straight to the base with no added behaviour, leaving a place
  ''' to hook in later.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' Sets the starting values of a new row: an enabled, scheduled, weekly task with every weekday
  ''' flag False, no data-source triggers on delete, edit, new or column change, medium priority,
  ''' and alerts only on errors.
  ''' </summary>
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Task_ConfiguredTaskRow)
    Row.ScheduleTypeID = TaskScheduleType.Weekly
    Row.DataSourceDelete = False
    Row.DataSourceEdit = False
    Row.DataSourceNew = False
    Row.DataSourceColumnChanged = False
    Row.DataSourceColumnNameToCheckForChange = Nothing
    Row.ScheduleDayOfWeekMon = False
    Row.ScheduleDayOfWeekTue = False
    Row.ScheduleDayOfWeekWed = False
    Row.ScheduleDayOfWeekThu = False
    Row.ScheduleDayOfWeekFri = False
    Row.ScheduleDayOfWeekSat = False
    Row.ScheduleDayOfWeekSun = False
    Row.IsEnabled = True

    ' Expiry and the two duration limits are assigned Nothing alongside IsFixed False.
    Row.TaskExpires = Nothing
    Row.IsFixed = False
    Row.PriorityID = TaskPriority.Medium
    ' Owner and creator are taken from the current user.
    Row.TaskOwnerUserID = UserProps.CurrentUser.UserID
    Row.TriggerTypeID = TaskTriggerType.Scheduled
    Row.DisplayMessageToUseWhenTriggered = False
    Row.AlertLevelID = TaskAlertLevel.OnlyErrors
    Row.CreatedBy = FENSALIXApplication.GetCurrentUserName()
    Row.CreatedDate = FENSALIXDateTimeLibrary.Now
    Row.MaxAllowedDuration = Nothing
    Row.MaxExpectedDuration = Nothing
  End Sub

  ''' <summary>
  ''' Takes the base lookup and adjusts it only for the trigger data source, trigger column name and
  ''' application trigger database columns; for any other column the base lookup is returned as
  ''' built.
  ''' </summary>
  Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_Task_ConfiguredTaskRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
    Dim Lookup As FENSALIXLookup
    Lookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

    ' Trigger data sources are filtered to those available for triggering and loaded here, after
    ' which AllowReloadData is switched off on the lookup table.
    If Column Is TriggerDataSourceIDColumn Then
      Dim LookupDataTable As FENSALIX_DataSourceDataTable = TryCast(Lookup.DataTable, FENSALIX_DataSourceDataTable)
      If Not LookupDataTable Is Nothing Then Lookup.DataView.Filters.SetColumnFilter(LookupDataTable.IsAvailableForTriggeringColumn, True)
      LookupDataTable.TableAdapter.Load(Lookup.DataTable, Lookup.DataView)
      LookupDataTable.AllowReloadData = False
    ElseIf Column Is DataSourceColumnNameToCheckForChangeColumn Then
      Dim MetaDataDataSource As FENSALIXDataSourceDataSet = Nothing
      ' The offered columns depend on the trigger data source chosen for this row, read from the
      ' row or from the grid view; with no source chosen the metadata stays Nothing.
      Dim TriggerDataSourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(Me.TriggerDataSourceIDColumn.ColumnName, Row, ViewFromGrid)
      If TriggerDataSourceID.HasValue Then
        MetaDataDataSource = FENSALIXMetaData.FindDataSource(TriggerDataSourceID.GetValueOrDefault, Me.UserProps)
      End If

      Dim LookupDataTable As FENSALIX_DataSource_ColumnDataTable
      LookupDataTable = TryCast(Lookup.DataTable, FENSALIX_DataSource_ColumnDataTable)

      If Not MetaDataDataSource Is Nothing Then
        ' OverwriteChanges replaces both current and original values of matching rows, so metadata
        ' columns copied in win over anything left in the lookup table; with no data source the
        ' table is simply cleared.
        MetaDataDataSource.Columns.CopyToDataTable(LookupDataTable, LoadOption.OverwriteChanges)
      Else
        LookupDataTable.Clear()
      End If
      ' Only database columns are kept: any other column type is marked deleted, and the
      ' AcceptChanges that follows removes those rows and leaves the rest unchanged.
      For Each ColumnRow As FENSALIX_DataSource_ColumnRow In LookupDataTable
        If ColumnRow.ColumnType <> ColumnType.DBColumn Then
          ColumnRow.Delete()
        End If
      Next
      LookupDataTable.AcceptChanges()
      ' The table is flagged as loaded and its reloading is switched off, so its contents come
      ' from the metadata copy above rather than from a table adapter load.
      LookupDataTable.HasLoadedData = True

#Disable Warning BC40000 ' Obsolete
      LookupDataTable.AllowReloadData = False
#Enable Warning BC40000 ' Obsolete

#Disable Warning BC40000 ' Obsolete
      ' Rebuilds the view's column list from empty: primary key columns first, then the column
      ' name and the caption, the caption with the first flag True.
      Lookup.DataView.Columns.Clear()
#Enable Warning BC40000 ' Obsolete
      Lookup.DataView.Columns.AddPKColumns()
      Lookup.DataView.Columns.EnsureColumnIsSelected(False, False, LookupDataTable.DataSourceColumnNameColumn)
      Lookup.DataView.Columns.EnsureColumnIsSelected(True, False, LookupDataTable.CaptionColumn)
    ElseIf Column Is ApplicationTriggerDatabaseColumn Then
      Dim LookupDataTable As FENSALIX_DatabaseDataTable
      LookupDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)(Me)
      Dim LookupDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(LookupDataTable)
      LookupDataView.Filters.SetColumnFilter(LookupDataTable.SupportsTasksColumn, True)
      LookupDataView.Filters.SetColumnFilter(LookupDataTable.IsEnabledColumn, True)
      LookupDataTable.TableAdapter.Load(LookupDataTable, LookupDataView)

      LookupDataTable.LoadWithSystemDatabases(False, False, False, True)

      Lookup = New FENSALIXLookup(LookupDataTable, LookupDataView, LookupDataTable.LogicalDatabaseNameColumn)
    End If
    Return Lookup
  End Function
  Public Overrides Function GetCacheLevel() As CacheLevel
    Return CacheLevel.Always
  End Function

  ''' <summary>
  ''' Loads the task whose ConfiguredTaskID matches, checks that at least one row came back, and
  ''' returns the first row.
  ''' </summary>
  Public Shared Function GetConfiguredTaskRow(ByVal ConfiguredTaskID As Guid,
                                              Optional UserProps As FENSALIXUserProps = Nothing) As FENSALIX_Task_ConfiguredTaskRow
    Dim ConfiguredTasks As FENSALIX_Task_ConfiguredTaskDataTable
    ConfiguredTasks = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)()
    ConfiguredTasks.UserProps = UserProps
    Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ConfiguredTasks)
    DataView.Columns.AddAllColumns(False, False)
    DataView.Filters.SetColumnFilter(ConfiguredTasks.ConfiguredTaskIDColumn, ConfiguredTaskID)
    ConfiguredTasks.TableAdapter.Load(ConfiguredTasks, DataView)
    FENSALIXCheck.CheckCondition(ConfiguredTasks.Count > 0, "Cannot find the row in the table FENSALIX_Task_ConfiguredTask.")

    Return ConfiguredTasks(0)
  End Function

  ''' <summary>
  ''' A missing ID reaches the same row-count check inside GetConfiguredTaskRow before Description
  ''' is read.
  ''' </summary>
  Public Shared Function GetConfiguredTasksDescription(ByVal ConfiguredTaskID As Guid,
                                                       Optional UserProps As FENSALIXUserProps = Nothing) As String
    Dim Row As FENSALIX_Task_ConfiguredTaskRow = GetConfiguredTaskRow(ConfiguredTaskID, UserProps)
    Return Row.Description
  End Function

  ''' <summary>
  ''' Returns the first task triggered by the given data source, or Nothing when none is loaded;
  ''' when several tasks share the source, the first loaded row is the one returned.
  ''' </summary>
  Shared Function FindConfiguredTaskForDataSourceTask(ByVal DataSourceID As Guid,
                                                      Optional UserProps As FENSALIXUserProps = Nothing) As FENSALIX_Task_ConfiguredTaskRow
    Dim ConfiguredTasks As FENSALIX_Task_ConfiguredTaskDataTable
    ConfiguredTasks = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)()
    ConfiguredTasks.UserProps = UserProps
    Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ConfiguredTasks)
    DataView.Columns.AddAllColumns(False, False)
    DataView.Filters.SetColumnFilter(ConfiguredTasks.TriggerDataSourceIDColumn, DataSourceID)
    ConfiguredTasks.TableAdapter.Load(ConfiguredTasks, DataView)
    If Not ConfiguredTasks Is Nothing AndAlso
    ConfiguredTasks.Rows.Count > 0 Then
      Return ConfiguredTasks(0)
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Matches on Description rather than an ID and uses the default data view, unlike the other
  ''' helpers. A Nothing name returns Nothing without loading, and a row comes back only when
  ''' exactly one task matches: two tasks with the same description give Count 2 and so return
  ''' Nothing, just as zero matches do.
  ''' </summary>
  Shared Function FindConfiguredTask(ByVal ConfiguredTaskName As String,
                                     Optional UserProps As FENSALIXUserProps = Nothing) As FENSALIX_Task_ConfiguredTaskRow
    If ConfiguredTaskName Is Nothing Then Return Nothing
    Dim ConfiguredTasks As FENSALIX_Task_ConfiguredTaskDataTable
    ConfiguredTasks = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)()
    ConfiguredTasks.UserProps = UserProps
    Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ConfiguredTasks)
    DataView.Columns.AddAllColumns(False, False)
    DataView.Filters.SetColumnFilter(ConfiguredTasks.DescriptionColumn, ConfiguredTaskName)
    ConfiguredTasks.TableAdapter.Load(ConfiguredTasks, DataView)
    If ConfiguredTasks.Count = 1 Then
      Return ConfiguredTasks(0)
    Else
      Return Nothing
    End If
  End Function

End Class
