Imports System.Text

Namespace DataAccess

  ''' <summary>
  ''' Loads, saves and deletes the rows of a FENSALIXDataTable. The SQL comes from the SQL language
  ''' writer of the table's database, and every command runs through the data command library. The
  ''' typed table adapters inherit from this class and add their own steps around these members.
  ''' </summary>
  Public Class FENSALIXDataTableAdapter
    Inherits CCCbaseDataLibrary(Of FENSALIXDataTableAdapter)

    Public Sub New()
      MyBase.New(False)
    End Sub

#Region " Events "

    ''' <summary>
    ''' Raised after any adapter has saved added or modified rows.
    ''' </summary>
    Public Shared Event Saved As EventHandler(Of FENSALIXDataTableAdapterEventArgs)
    ''' <summary>
    ''' Raised after any adapter has deleted rows, by a save or by a filter.
    ''' </summary>
    Public Shared Event Deleted As EventHandler(Of FENSALIXDataTableAdapterEventArgs)

    Protected Overridable Sub OnSaved(ByVal e As FENSALIXDataTableAdapterEventArgs)
      RaiseEvent Saved(Me, e)
    End Sub

    Protected Overridable Sub OnDeleted(ByVal e As FENSALIXDataTableAdapterEventArgs)
      RaiseEvent Deleted(Me, e)
    End Sub

#End Region

#Region " Settings "

    ''' <summary>
    ''' Multiplies the provider's timeout of every command this adapter builds.
    ''' </summary>
    Public Property CommandTimeoutFactor As Single = 1.0F

    ''' <summary>
    ''' When set, identity key values held in the rows are inserted as they are.
    ''' </summary>
    Public Property AllowIdentityInsert As Boolean

    ''' <summary>
    ''' How much of a save is written to the audit trail; GetAuditTrailLevel may lower it per table.
    ''' </summary>
    Public Property AuditTrailLevel As AuditTrailLevel = AuditTrailLevel.AuditTrailOnly

    ''' <summary>
    ''' When set, the created and modified audit columns are stamped before a save.
    ''' </summary>
    Public Property ShouldSetAuditFields As Boolean = True

    ''' <summary>
    ''' Rows per batch when data scripts are written from this table.
    ''' </summary>
    Public Overridable Function GetBatchSizeForDataScripts() As Integer
      Return 1000
    End Function

    ''' <summary>
    ''' The audit trail level for a save of this table: nothing for tables that ask for no audit
    ''' trail, and for the framework's own tables unless RecordAuditTrailForCAFTables is set.
    ''' </summary>
    Public Overridable Function GetAuditTrailLevel(ByVal data As FENSALIXDataTable) As AuditTrailLevel
      If data Is Nothing OrElse Not data.ShouldRecordAuditTrail OrElse data.IgnoreAuditTrail Then Return AuditTrailLevel.NoData
      If IsFrameworkTable(data) AndAlso Not FENSALIXAuditTrail.RecordAuditTrailForCAFTables Then Return AuditTrailLevel.NoData
      Return Me.AuditTrailLevel
    End Function

    Private Shared Function IsFrameworkTable(ByVal data As FENSALIXDataTable) As Boolean
      Dim Name As String = data.DataSourceName
      If Len(Name) = 0 Then Name = data.TableName
      Return Name IsNot Nothing AndAlso (Name.StartsWith("_FENSALIX_", StringComparison.OrdinalIgnoreCase) OrElse Name.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase))
    End Function

#End Region

#Region " Commands "

    Public Function CreateFENSALIXDataCommandParameters(ByVal CommandText As String, ByVal CommandType As CommandType, ByVal DataSourceName As String, ByVal UserProps As FENSALIXUserProps) As FENSALIXDataCommandParameters
      Return New FENSALIXDataCommandParameters(CommandText, CommandType, DataSourceName, UserProps) With {.CommandTimeoutFactor = Me.CommandTimeoutFactor}
    End Function

    Public Function CreateFENSALIXDataCommandParameters(ByVal CommandText As String, ByVal CommandType As System.Data.CommandType, ByVal DataSourceName As String, ByVal UserProps As FENSALIXUserProps) As FENSALIXDataCommandParameters
      Return New FENSALIXDataCommandParameters(CommandText, CommandType, DataSourceName, UserProps) With {.CommandTimeoutFactor = Me.CommandTimeoutFactor}
    End Function

    ''' <summary>
    ''' Runs a command that returns no rows, against the database of the table.
    ''' </summary>
    Public Sub CommandExecute(ByVal Params As FENSALIXDataCommandParameters, ByVal Table As FENSALIXDataTable)
      DataCommandLibrary.CommandExecute(Params, Table)
    End Sub

    ''' <summary>
    ''' Binds the values of the view's system filters outside brackets (the only ones the SQL writer
    ''' writes as parameters, never a conditional format's) and the tenant to the parameters it names.
    ''' </summary>
    Protected Overridable Sub AddFilterParameters(ByVal cmd As FENSALIXDataCommandParameters, ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)
      If data Is Nothing OrElse Not data.AllowSQLParameters Then Exit Sub
      If dataView IsNot Nothing Then
        For Each rowFilter As FENSALIX_DataView_FilterExpressionRow In dataView.Filters.SelectFiltersSystemAndNotInBrackets()
          If Len(rowFilter.Expression1) = 0 Then Continue For
          Dim col As ICCCAvailableColumn = dataView.FindAvailableColumnInfo(rowFilter.Expression1)
          If Not FENSALIX_DataView_FilterExpressionDataTable.DoesFilterWorkInSQLParameters(rowFilter._Operator, col) Then Continue For
          Dim Value As Object = rowFilter.Expression2
          If col IsNot Nothing AndAlso Len(col.CodeDataType) > 0 AndAlso FENSALIXBlankLibrary.IsNotBlank(Value) Then
            Dim DataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
            Try
              Value = FENSALIXDataTypeConverter.Convert(Value, FENSALIXTypeLibrary.StringType, DataType)
            Catch ex As Exception
              ' A value that does not convert is sent as the text the user entered.
            End Try
          End If
          cmd.AddParameter(SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameterColumnFilter(rowFilter.Expression1), If(Value, DBNull.Value), ParameterDirection.Input, True, Nothing)
        Next
      End If
      If SQLLanguageWriter.UseMultiTenantID AndAlso UserProps IsNot Nothing Then
        cmd.AddParameter(SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameterPK("TenantID"), UserProps.TenantID, ParameterDirection.Input, True, GetType(Int32))
      End If
    End Sub

    ''' <summary>
    ''' Puts the SQL the view needs before and after its select around the command text.
    ''' </summary>
    Public Sub AddExtraCommandTextNeededForSelect(ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters)
      If dataView Is Nothing OrElse cmd Is Nothing Then Exit Sub
      If dataView.SQLNeededBeforeSelect.Count > 0 Then
        cmd.CommandText = dataView.GetSQLNeededBeforeSelect & vbNewLine & vbNewLine & cmd.CommandText
      End If
      If dataView.SQLNeededAfterSelect.Count > 0 Then
        cmd.CommandText = cmd.CommandText & vbNewLine & vbNewLine & dataView.GetSQLNeededAfterSelect()
      End If
    End Sub

#End Region

#Region " Load "

    Public Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)
      Load(data, dataView, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Loads the rows the view selects. StartRowIndex counts from 1; with a maximum, only that page
    ''' of rows is read. A given command is used as it is.
    ''' </summary>
    Public Overridable Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(dataView, "dataView")
      FENSALIXCheck.CheckCondition(StartRowIndex Is Nothing OrElse StartRowIndex.Value > 0, "StartRowIndex if supplied must have a value of 1 or greater")

      dataView.RunChecks()
      PrepareForLoadingData(data, dataView)
      PrepareColumnsForLoad(data, dataView)

      Dim DBInfo As FENSALIXDatabaseConnectInfo = data.GetDBInfoQueryWillBeExecutedUsing()
      If cmd Is Nothing Then
        cmd = BuildSelectCommand(data, data.DataSourceDefinition, dataView, data.UseOfflineData, data.GetDBInfoDataWillComeFrom(), StartRowIndex, MaximumNumberOfRows)
        AddExtraCommandTextNeededForSelect(dataView, cmd)
      End If

      data.MarkColumnsAsLoaded(dataView)
      FillTable(data, cmd, dataView, DBInfo)
    End Sub

    ''' <summary>
    ''' Adds to the table the columns the view selects (all data source columns when the table may
    ''' not reload data).
    ''' </summary>
    Protected Overridable Sub PrepareColumnsForLoad(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)
      If Not data.AllowReloadData Then
        data.AddDataColumnsFromDataSourceDefinition(False)
      Else
        dataView.Columns.AddDescriptionColumns(False)
        data.AddDataColumnsFromView(dataView, False)
      End If
    End Sub

    Private Sub FillTable(ByVal data As FENSALIXDataTable, ByVal cmd As FENSALIXDataCommandParameters, ByVal dataView As FENSALIXDataViewDataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
      Dim WasLoading As Boolean = data.IsLoadingData
      data.IsLoadingData = True
      Try
        Using ts As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)
          DataCommandLibrary.CommandExecuteFillDataTable(cmd, data, data.GetDBInfoDataWillComeFrom(), DBInfo)
          ts.Complete()
        End Using
      Finally
        data.IsLoadingData = WasLoading
      End Try
      data.HasLoadedData = True
    End Sub

    ''' <summary>
    ''' Like Load, but the select carries the aggregate levels of the view's grouping columns.
    ''' </summary>
    Public Overridable Sub LoadWithAggregates(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal AggregateLevelCollapsedByDefault As Boolean, ByVal ParentAggregateToggleValues As List(Of String))
      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(dataView, "dataView")
      dataView.RunChecks()
      PrepareForLoadingData(data, dataView)
      PrepareColumnsForLoad(data, dataView)

      Dim DBInfo As FENSALIXDatabaseConnectInfo = data.GetDBInfoQueryWillBeExecutedUsing()
      If cmd Is Nothing Then
        Dim SQL As String = SQLLanguageWriter.BuildSelectQuerySQLWithAggregates(data, data.DataSourceDefinition, dataView, data.UseOfflineData, data.GetDBInfoDataWillComeFrom(), DBInfo, StartRowIndex, MaximumNumberOfRows, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
        cmd = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, data.DataSourceName, data.UserProps)
        AddFilterParameters(cmd, data, dataView)
        data.JustBuiltSelectCommandText(cmd.CommandText)
        AddExtraCommandTextNeededForSelect(dataView, cmd)
      End If

      data.MarkColumnsAsLoaded(dataView)
      FillTable(data, cmd, dataView, DBInfo)
    End Sub

    ''' <summary>
    ''' Runs before the select is built; derived adapters change the view or the table here.
    ''' </summary>
    Public Overridable Sub PrepareForLoadingData(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)
    End Sub

    ''' <summary>
    ''' Returns one row with the record count (_RecordCount) and the totals of the view.
    ''' </summary>
    Public Overridable Function LoadGrandTotals(ByVal table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, Optional ByVal AggregateLevelCollapsedByDefault As Boolean? = Nothing, Optional ByVal ParentAggregateToggleValues As List(Of String) = Nothing) As FENSALIXDataTable
      FENSALIXCheck.CheckNotNothing(table, "table")
      FENSALIXCheck.CheckNotNothing(view, "view")
      view.RunChecks()
      PrepareForLoadingData(table, view)

      Dim DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo = table.GetDBInfoQueryWillBeExecutedUsing()
      Dim DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo = table.GetDBInfoDataWillComeFrom()
      Dim cmd As FENSALIXDataCommandParameters = BuildGrandTotalsCommand(table, view, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)

      Dim GrandTotalsTable As New FENSALIXDataTable(table.DataSourceDefinition)
      GrandTotalsTable.UserProps = table.UserProps
      DataCommandLibrary.CommandExecuteFillDataTable(cmd, GrandTotalsTable, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)
      Return GrandTotalsTable
    End Function

    Public Overridable Function BuildGrandTotalsCommand(ByRef table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, ByVal AggregateLevelCollapsedByDefault As Boolean?, ByVal ParentAggregateToggleValues As List(Of String)) As FENSALIXDataCommandParameters
      Dim SQL As String = SQLLanguageWriter.BuildGrandTotalsQuerySQL(table, view, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, table.DataSourceName, table.UserProps)
      AddFilterParameters(cmd, table, view)
      Return cmd
    End Function

    ''' <summary>
    ''' The number of rows the view selects.
    ''' </summary>
    Public Overridable Function LoadCount(ByVal data As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet) As Integer
      Dim Totals As FENSALIXDataTable = LoadGrandTotals(data, view)
      If Totals.Rows.Count = 0 OrElse Not Totals.Columns.Contains("_RecordCount") Then Return 0
      Return FENSALIXDataTypeConverter.Convert(Of Integer)(Totals.Rows(0)("_RecordCount"))
    End Function

    ''' <summary>
    ''' Loads from the given database instead of the one the table belongs to.
    ''' </summary>
    Public Overridable Sub LoadFromOtherDatabase(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(dataView, "dataView")
      FENSALIXCheck.CheckNotNothing(DBInfo, "DBInfo")
      dataView.RunChecks()
      PrepareForLoadingData(data, dataView)
      PrepareColumnsForLoad(data, dataView)

      Dim Writer As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)(Me)
      Writer.SetDBInfo(DBInfo)
      Writer.UserProps = UserProps
      Dim SQL As String = Writer.BuildSelectQuerySQL(data, data.DataSourceDefinition, dataView, data.UseOfflineData, DBInfo, data.RowLoadLimit, DBInfo, Nothing, Nothing)
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, data.DataSourceName, data.UserProps)
      cmd.AllowDataCaching = False
      AddFilterParameters(cmd, data, dataView)
      data.JustBuiltSelectCommandText(cmd.CommandText)
      AddExtraCommandTextNeededForSelect(dataView, cmd)

      data.MarkColumnsAsLoaded(dataView)
      Using ts As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)
        DataCommandLibrary.CommandExecuteFillDataTable(cmd, data, DBInfo, DBInfo)
        ts.Complete()
      End Using
      data.HasLoadedData = True
    End Sub

    ''' <summary>
    ''' Fills the table from the given SQL text, keeping the table's columns.
    ''' </summary>
    Public Sub LoadFromCommandText(ByVal data As FENSALIXDataTable, ByVal CommandText As String)
      FENSALIXCheck.CheckNotNothing(data, "data")
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(CommandText, CommandType.Text, data.DataSourceName, data.UserProps)
      FillTable(data, cmd, Nothing, data.GetDBInfoQueryWillBeExecutedUsing())
    End Sub

    Public Function BuildSelectCommand(ByVal data As FENSALIXDataTable, ByVal dataSourceDefinition As FENSALIXDataSourceDataSet, ByVal dataView As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXDataCommandParameters
      Return BuildSelectCommand(data, dataSourceDefinition, dataView, UseOfflineData, DBInfo, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Builds the select for the view, binding its filter values as parameters.
    ''' </summary>
    Public Overridable Function BuildSelectCommand(ByVal data As FENSALIXDataTable, ByVal dataSourceDefinition As FENSALIXDataSourceDataSet, ByVal dataView As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As FENSALIXDataCommandParameters
      Dim DBInfoQuery As FENSALIXDatabaseConnectInfo = Nothing
      If data IsNot Nothing Then DBInfoQuery = data.GetDBInfoQueryWillBeExecutedUsing()
      Return BuildSelectCommandCore(data, dataSourceDefinition, dataView, UseOfflineData, DBInfo, DBInfoQuery, StartRowIndex, MaximumNumberOfRows)
    End Function

    ''' <summary>
    ''' The select for a query run on another database than the table's own (e.g. the linked
    ''' table of a join), which decides the SQL dialect and the database names written.
    ''' </summary>
    Public Function BuildSelectCommand(ByVal data As FENSALIXDataTable, ByVal dataSourceDefinition As FENSALIXDataSourceDataSet, ByVal dataView As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo) As FENSALIXDataCommandParameters
      Return BuildSelectCommandCore(data, dataSourceDefinition, dataView, UseOfflineData, DBInfo, DBInfoQueryWillBeExecutedUsing, Nothing, Nothing)
    End Function

    Private Function BuildSelectCommandCore(ByVal data As FENSALIXDataTable, ByVal dataSourceDefinition As FENSALIXDataSourceDataSet, ByVal dataView As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DBInfoQuery As FENSALIXDatabaseConnectInfo, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As FENSALIXDataCommandParameters
      FENSALIXCheck.CheckNotNothing(dataSourceDefinition, "dataSourceDefinition")
      If dataSourceDefinition.DataSourceRow.DataSourceAvailability = DataToUse.OnlineOnly Then
        UseOfflineData = False
      End If
      Dim RowLoadLimit As Integer = 0
      If data IsNot Nothing Then RowLoadLimit = data.RowLoadLimit
      Dim SQL As String = SQLLanguageWriter.BuildSelectQuerySQL(data, dataSourceDefinition, dataView, UseOfflineData, DBInfo, RowLoadLimit, DBInfoQuery, StartRowIndex, MaximumNumberOfRows)
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, dataSourceDefinition.DataSourceRow.DataSourceName, UserProps)
      AddFilterParameters(cmd, data, dataView)
      If data IsNot Nothing Then data.JustBuiltSelectCommandText(cmd.CommandText)
      Return cmd
    End Function

    ''' <summary>
    ''' The rows of the table that the filter selects, loaded into a copy of the table.
    ''' </summary>
    Public Function GetRowsFromFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet) As DataRow()
      Dim Copy As FENSALIXDataTable = CType(data.Clone(), FENSALIXDataTable)
      Copy.UserProps = data.UserProps
      Dim View As FENSALIXDataViewDataSet
      If filter Is Nothing Then
        View = FENSALIXDataViewDataSet.CreateDataView(Copy)
      Else
        View = filter.Copy
      End If
      View.Columns.AddPKColumns()
      data.AddColumnsForLoadingRowToEdit(View)
      Copy.TableAdapter.Load(Copy, View)
      Return Copy.Select()
    End Function

    ''' <summary>
    ''' The row of the table with the given single-column key: the one already held, else the one
    ''' loaded from the database into the table; Nothing when there is none.
    ''' </summary>
    Public Function FindDataRowForSinglePrimaryKey(ByVal data As FENSALIXDataTable, ByVal PrimaryKeyValue As Object) As FENSALIXDataRow
      FENSALIXCheck.CheckNotNothing(data, "data")
      Dim Row As FENSALIXDataRow = data.FindDataRowForSinglePrimaryKey(PrimaryKeyValue)
      If Row IsNot Nothing OrElse FENSALIXBlankLibrary.IsBlank(PrimaryKeyValue) Then Return Row
      Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(data, PrimaryKeyValue)
      data.AddColumnsForLoadingRowToEdit(View)
      Load(data, View)
      Return data.FindDataRowForSinglePrimaryKey(PrimaryKeyValue)
    End Function

    ''' <summary>
    ''' Reads the given columns of one row from the database, by its primary key. Columns whose
    ''' value is already set are read only when ForceReloadIfColumnValueHasNotChanged is set.
    ''' </summary>
    Public Overridable Sub SetColumnValuesFromDatabase(ByVal Row As FENSALIXDataRow, ByVal ForceReloadIfColumnValueHasNotChanged As Boolean, ByVal ParamArray Columns() As FENSALIXDataColumn)
      If Row Is Nothing OrElse Columns Is Nothing OrElse Columns.Length = 0 Then Exit Sub
      Dim Table As FENSALIXDataTable = CType(Row.Table, FENSALIXDataTable)
      Dim Needed As New List(Of FENSALIXDataColumn)
      For Each col As FENSALIXDataColumn In Columns
        If col IsNot Nothing AndAlso (ForceReloadIfColumnValueHasNotChanged OrElse Row.IsNull(col)) Then Needed.Add(col)
      Next
      If Needed.Count = 0 OrElse Table.PrimaryKey.Length = 0 Then Exit Sub

      Dim Copy As FENSALIXDataTable = CType(Table.Clone(), FENSALIXDataTable)
      Copy.UserProps = Table.UserProps
      Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Copy)
      View.Columns.AddPKColumns()
      For Each col As FENSALIXDataColumn In Needed
        View.Columns.EnsureColumnIsSelected(False, False, col.ColumnName)
      Next
      For Each pk As DataColumn In Table.PrimaryKey
        View.Filters.SetColumnFilter(pk, Row.Item(pk, FENSALIXDataSetLibrary.GetAppropriateRowversion(Row)))
      Next
      Copy.TableAdapter.Load(Copy, View)
      If Copy.Rows.Count = 0 Then Exit Sub

      Dim Source As DataRow = Copy.Rows(0)
      Dim WasLoading As Boolean = Table.IsLoadingData
      Table.IsLoadingData = True
      Try
        For Each col As FENSALIXDataColumn In Needed
          If Copy.Columns.Contains(col.ColumnName) AndAlso Not col.ReadOnly Then
            Row.Item(col) = Source.Item(col.ColumnName)
          End If
        Next
      Finally
        Table.IsLoadingData = WasLoading
      End Try
      Table.MarkColumnsAsLoaded(Needed.ToArray())
    End Sub

    ''' <summary>
    ''' The value of ReturnColumn in the first row the view selects, or Nothing.
    ''' </summary>
    Public Function DLookup(ByVal ReturnColumn As FENSALIXDataColumn, ByVal View As FENSALIXDataViewDataSet) As Object
      Return DLookup(Of Object)(ReturnColumn, View)
    End Function

    Public Function DLookup(Of T)(ByVal ReturnColumn As FENSALIXDataColumn, ByVal View As FENSALIXDataViewDataSet) As T
      FENSALIXCheck.CheckNotNothing(ReturnColumn, "ReturnColumn")
      FENSALIXCheck.CheckNotNothing(View, "View")
      Dim Table As FENSALIXDataTable = CType(ReturnColumn.Table, FENSALIXDataTable)
      Dim Copy As FENSALIXDataTable = CType(Table.Clone(), FENSALIXDataTable)
      Copy.UserProps = Table.UserProps
      Dim LookupView As FENSALIXDataViewDataSet = View.Copy
      LookupView.Columns.EnsureColumnIsSelected(False, False, ReturnColumn.ColumnName)
      Copy.TableAdapter.Load(Copy, LookupView, Nothing, 1, 1)
      If Copy.Rows.Count = 0 OrElse Copy.Rows(0).IsNull(ReturnColumn.ColumnName) Then Return Nothing
      Return FENSALIXDataTypeConverter.Convert(Of T)(Copy.Rows(0).Item(ReturnColumn.ColumnName))
    End Function

    ''' <summary>
    ''' The value of ReturnColumn in the first row where ReturnColumn equals Value (an existence
    ''' check), or Nothing.
    ''' </summary>
    Public Function DLookup(Of T)(ByVal ReturnColumn As FENSALIXDataColumn, ByVal Value As Object) As T
      Return DLookup(Of T)(ReturnColumn, ReturnColumn, Value)
    End Function

    ''' <summary>
    ''' The value of ReturnColumn in the first row where FilterColumn equals Value, or Nothing.
    ''' </summary>
    Public Function DLookup(Of T)(ByVal ReturnColumn As FENSALIXDataColumn, ByVal FilterColumn As FENSALIXDataColumn, ByVal Value As Object) As T
      FENSALIXCheck.CheckNotNothing(FilterColumn, "FilterColumn")
      Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(CType(FilterColumn.Table, FENSALIXDataTable))
      View.Filters.SetColumnFilter(FilterColumn, Value)
      Return DLookup(Of T)(ReturnColumn, View)
    End Function

#End Region

#Region " Save "

    Public Sub Save(ByVal data As FENSALIXDataTable)
      Save(data, DataRowState.Added Or DataRowState.Deleted Or DataRowState.Modified)
    End Sub

    ''' <summary>
    ''' Saves the rows in the given states; deleted rows go first.
    ''' </summary>
    Public Sub Save(ByVal data As FENSALIXDataTable, ByVal RowVersions As DataRowState)
      FENSALIXCheck.CheckNotNothing(data, "data")
      Dim ViewState As DataViewRowState = FENSALIXDataSetLibrary.ConvertRowVersionToRowViewState(RowVersions)
      Dim Rows As New List(Of DataRow)
      Rows.AddRange(data.Select(ViewState And DataViewRowState.Deleted))
      Rows.AddRange(data.Select(ViewState And Not DataViewRowState.Deleted))
      Save(data, Rows.ToArray())
    End Sub

    ''' <summary>
    ''' Validates, stamps the audit columns, then inserts, updates and deletes the rows in one
    ''' transaction with their audit trail. Changes are not accepted afterwards.
    ''' </summary>
    Public Overridable Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As DataRow)
      FENSALIXCheck.CheckNotNothing(data, "data")
      If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub

      Dim Rules As FENSALIXBrokenRulesList = data.Validate()
      If Rules IsNot Nothing AndAlso Not FENSALIXBrokenRulesList.GetRulesAreAllValid(Rules) Then
        Throw New FENSALIXDataValidationException("The requested changes could not be made to the data due to the following reasons:", Rules, Nothing)
      End If

      Dim DeletedRows As DataRow() = rows.Where(Function(r) r.RowState = DataRowState.Deleted).ToArray()
      Dim ChangedRows As DataRow() = rows.Where(Function(r) r.RowState = DataRowState.Added OrElse r.RowState = DataRowState.Modified).ToArray()
      If DeletedRows.Length = 0 AndAlso ChangedRows.Length = 0 Then Exit Sub

      If ShouldSetAuditFields AndAlso ChangedRows.Length > 0 Then
        FENSALIXDataSetLibrary.SetBasicAuditFields(ChangedRows)
      End If

      Dim DBInfo As FENSALIXDatabaseConnectInfo = data.GetDBInfoQueryWillBeExecutedUsing()
      Using ts As New FENSALIXTransactionScope(DBInfo)
        If DeletedRows.Length > 0 Then DeleteRelatedSystemData(DeletedRows)

        Dim SaveCommand As New FENSALIXDataTableCommandParameters
        SaveCommand.SelectCommand = CreateFENSALIXDataCommandParameters("", CommandType.Text, data.DataSourceName, data.UserProps)
        SaveCommand.InsertCommand = If(rows.Any(Function(r) r.RowState = DataRowState.Added), BuildInsertCommand(data), SaveCommand.SelectCommand)
        SaveCommand.UpdateCommand = If(rows.Any(Function(r) r.RowState = DataRowState.Modified), BuildUpdateCommand(data), SaveCommand.SelectCommand)
        SaveCommand.DeleteCommand = If(DeletedRows.Length > 0, BuildDeleteCommand(data), SaveCommand.SelectCommand)
        SaveCommand.NeedsToUpdateIdentityColumn = data.FindIdentityPKColumn() IsNot Nothing AndAlso Not AllowIdentityInsert
        SaveCommand.UpdateBatchSize = 1

        DataCommandLibrary.CommandExecuteSaveDataTable(SaveCommand, data, rows, DBInfo)

        ' Recorded once saved, so that an inserted row's audit names the key the database gave it.
        Dim Level As AuditTrailLevel = GetAuditTrailLevel(data)
        If Level <> AuditTrailLevel.NoData Then
          ts.AuditTrail.AddAuditTrailRecords(rows.Where(Function(r) r.RowState <> DataRowState.Unchanged AndAlso r.RowState <> DataRowState.Detached).ToArray(), Level = AuditTrailLevel.AuditTrailAndActionLog)
        End If

        If ChangedRows.Length > 0 Then ts.AddDataSavedRecords(ChangedRows, False, data.UserProps)
        If DeletedRows.Length > 0 Then ts.AddDataSavedRecords(DeletedRows, True, data.UserProps)
        ts.Complete()
      End Using

      If ChangedRows.Length > 0 Then OnSaved(New FENSALIXDataTableAdapterEventArgs(ChangedRows, data))
      If DeletedRows.Length > 0 Then OnDeleted(New FENSALIXDataTableAdapterEventArgs(DeletedRows, data))
    End Sub

    ''' <summary>
    ''' Saves the table's changes into another database.
    ''' </summary>
    Public Sub SaveToOtherDatabase(ByVal data As FENSALIXDataTable, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
      FENSALIXCheck.CheckNotNothing(DBInfo, "DBInfo")
      Dim Other As FENSALIXDataTableAdapter = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTableAdapter)(Me)
      Other.SetDBInfo(DBInfo)
      Other.UserProps = UserProps
      Other.AllowIdentityInsert = AllowIdentityInsert
      Other.AuditTrailLevel = AuditTrailLevel
      Other.ShouldSetAuditFields = ShouldSetAuditFields
      Dim Rows As New List(Of DataRow)
      Rows.AddRange(data.Select(DataViewRowState.Deleted))
      Rows.AddRange(data.Select(DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
      Other.SaveRowsTo(data, Rows.ToArray(), DBInfo)
    End Sub

    Private Sub SaveRowsTo(ByVal data As FENSALIXDataTable, ByVal rows() As DataRow, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
      If rows.Length = 0 Then Exit Sub
      If ShouldSetAuditFields Then FENSALIXDataSetLibrary.SetBasicAuditFields(rows.Where(Function(r) r.RowState <> DataRowState.Deleted).ToArray())
      Dim SaveCommand As New FENSALIXDataTableCommandParameters
      SaveCommand.SelectCommand = CreateFENSALIXDataCommandParameters("", CommandType.Text, data.DataSourceName, data.UserProps)
      SaveCommand.InsertCommand = If(rows.Any(Function(r) r.RowState = DataRowState.Added), BuildInsertCommand(data), SaveCommand.SelectCommand)
      SaveCommand.UpdateCommand = If(rows.Any(Function(r) r.RowState = DataRowState.Modified), BuildUpdateCommand(data), SaveCommand.SelectCommand)
      SaveCommand.DeleteCommand = If(rows.Any(Function(r) r.RowState = DataRowState.Deleted), BuildDeleteCommand(data), SaveCommand.SelectCommand)
      SaveCommand.NeedsToUpdateIdentityColumn = data.FindIdentityPKColumn() IsNot Nothing AndAlso Not AllowIdentityInsert
      SaveCommand.UpdateBatchSize = 1
      Using ts As New FENSALIXTransactionScope(DBInfo)
        DataCommandLibrary.CommandExecuteSaveDataTable(SaveCommand, data, rows, DBInfo)
        ts.Complete()
      End Using
    End Sub

    ''' <summary>
    ''' INSERT with one parameter per inserted column (and the tenant).
    ''' </summary>
    Public Overridable Function BuildInsertCommand(ByVal data As FENSALIXDataTable) As FENSALIXDataCommandParameters
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQLLanguageWriter.BuildInsertSQL(data, AllowIdentityInsert), CommandType.Text, data.DataSourceName, data.UserProps)
      For Each col As FENSALIXDataColumn In SQLLanguageWriter.GetListOfColumnsToInsert(data, AllowIdentityInsert)
        AddColumnParameter(cmd, SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameter(col.DataSourceColumnInfo.ColumnName), col, RowVersion.Current)
      Next
      AddTenantParameter(cmd, data)
      Return cmd
    End Function

    ''' <summary>
    ''' UPDATE by primary key with one parameter per updated column; the key and the conflict check
    ''' column take the original values.
    ''' </summary>
    Public Overridable Function BuildUpdateCommand(ByVal data As FENSALIXDataTable) As FENSALIXDataCommandParameters
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQLLanguageWriter.BuildUpdateSQL(data), CommandType.Text, data.DataSourceName, data.UserProps)
      For Each col As FENSALIXDataColumn In SQLLanguageWriter.GetListOfColumnsToUpdate(data, True)
        AddColumnParameter(cmd, SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameter(col.DataSourceColumnInfo.ColumnName), col, RowVersion.Current)
      Next
      AddPrimaryKeyParameters(cmd, data)
      If data.ShouldCheckForDataConflicts Then
        Dim colCheck As FENSALIXDataColumn = data.FindColumnForCheckingDataConflicts()
        If colCheck IsNot Nothing Then
          AddColumnParameter(cmd, SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameterOriginalValue(colCheck.DataSourceColumnInfo.ColumnName), colCheck, RowVersion.Original)
        End If
      End If
      Return cmd
    End Function

    ''' <summary>
    ''' DELETE by primary key, bound to the original key values.
    ''' </summary>
    Public Overridable Function BuildDeleteCommand(ByVal data As FENSALIXDataTable) As FENSALIXDataCommandParameters
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQLLanguageWriter.BuildDeleteSQL(data), CommandType.Text, data.DataSourceName, data.UserProps)
      AddPrimaryKeyParameters(cmd, data)
      Return cmd
    End Function

    Private Sub AddPrimaryKeyParameters(ByVal cmd As FENSALIXDataCommandParameters, ByVal data As FENSALIXDataTable)
      For Each rowColumn As FENSALIX_DataSource_ColumnRow In data.DataSourceDefinition.Columns.GetPrimaryKeyColumns()
        Dim col As FENSALIXDataColumn = data.FindColumn(rowColumn.DataSourceColumnName, True)
        Dim Name As String = SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameterPK(rowColumn.DataSourceColumnName)
        If col IsNot Nothing Then
          AddColumnParameter(cmd, Name, col, RowVersion.Original)
        End If
      Next
      AddTenantParameter(cmd, data)
    End Sub

    Private Sub AddTenantParameter(ByVal cmd As FENSALIXDataCommandParameters, ByVal data As FENSALIXDataTable)
      If SQLLanguageWriter.UseMultiTenantID Then
        Dim TenantID As Integer? = Nothing
        If data.UserProps IsNot Nothing Then TenantID = data.UserProps.TenantID
        cmd.AddParameter(SQLLanguageWriter.SQLLanguageFormatter.FormatColumnNameForParameterPK("TenantID"), TenantID, ParameterDirection.Input, True, GetType(Int32))
      End If
    End Sub

    Private Shared Sub AddColumnParameter(ByVal cmd As FENSALIXDataCommandParameters, ByVal Name As String, ByVal col As FENSALIXDataColumn, ByVal Version As RowVersion)
      Dim MaxLength As Integer = 0
      If col.DataType Is GetType(String) AndAlso col.MaxLength > 0 Then MaxLength = col.MaxLength
      cmd.AddColumnParameter(Name, col.ColumnName, Version, col.DataType, MaxLength)
    End Sub

    ''' <summary>
    ''' Removes the notes, attachments, list items and recent-record entries that belong to deleted
    ''' rows, each as its table's DeleteForRelatedData allows.
    ''' </summary>
    Public Overridable Sub DeleteRelatedSystemData(ByVal DeletedRows() As DataRow)
      If DeletedRows Is Nothing OrElse DeletedRows.Length = 0 Then Exit Sub
      FENSALIX_NoteDataTable.DeleteForRelatedData(DeletedRows)
      CCC_RecordAttachmentDataTable.DeleteForRelatedData(DeletedRows)
      FENSALIX_ListItemDataTable.DeleteForRelatedData(DeletedRows)
      FENSALIX_RecentRecordDataTable.DeleteForRelatedData(DeletedRows)
    End Sub

#End Region

#Region " Delete "

    Public Sub Delete(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet)
      Delete(data, filter, False)
    End Sub

    ''' <summary>
    ''' Deletes every row the filter selects. The rows are read first when they are needed for the
    ''' audit trail, the related system data or the Deleted event.
    ''' </summary>
    Public Overridable Sub Delete(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean)
      FENSALIXCheck.CheckNotNothing(data, "data")
      Dim DBInfo As FENSALIXDatabaseConnectInfo = data.GetDBInfoQueryWillBeExecutedUsing()
      Using ts As New FENSALIXTransactionScope(DBInfo)
        Dim Level As AuditTrailLevel = GetAuditTrailLevel(data)
        ' Built first, because an adapter may narrow the filter here (the users' one leaves fixed
        ' users out), and the rows read below must be those the command deletes.
        Dim cmd As FENSALIXDataCommandParameters = BuildDeleteCommandForFilter(data, filter, IncludeChildData)
        Dim DeletedRows As DataRow() = New DataRow() {}
        If data.PrimaryKey.Length > 0 Then
          DeletedRows = GetRowsFromFilter(data, filter)
          For Each Row As DataRow In DeletedRows
            Row.Delete()
          Next
          If DeletedRows.Length > 0 Then
            DeleteRelatedSystemData(DeletedRows)
            If Level <> AuditTrailLevel.NoData Then
              ts.AuditTrail.AddAuditTrailRecords(DeletedRows, DataRowState.Deleted, Level = AuditTrailLevel.AuditTrailAndActionLog)
            End If
          End If
        End If

        If Len(cmd.CommandText) > 0 Then DataCommandLibrary.CommandExecute(cmd, data)

        If DeletedRows.Length > 0 Then ts.AddDataSavedRecords(DeletedRows, True, data.UserProps)
        ts.Complete()
        If DeletedRows.Length > 0 Then OnDeleted(New FENSALIXDataTableAdapterEventArgs(DeletedRows, data))
      End Using
    End Sub

    ''' <summary>
    ''' The DELETE for every row the filter selects, with the filter values as parameters.
    ''' </summary>
    Public Overridable Function BuildDeleteCommandForFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean) As FENSALIXDataCommandParameters
      FENSALIXCheck.CheckNotNothing(data, "data")
      If filter Is Nothing Then filter = FENSALIXDataViewDataSet.CreateDataView(data)
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQLLanguageWriter.BuildDeleteSQLForFilter(data, filter), CommandType.Text, data.DataSourceName, data.UserProps)
      AddFilterParameters(cmd, data, filter)
      Return cmd
    End Function

#End Region

#Region " Bulk "

    ''' <summary>
    ''' Sets the values of the update data set on every row the filter selects.
    ''' </summary>
    Public Sub BulkUpdateValues(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal values As FENSALIXActionDataUpdateDataSet, ByVal JoinOption As TableJoinOption)
      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(filter, "filter")
      Dim SQL As String = SQLLanguageWriter.BuildUpdateValuesSQLForFilter(data, filter, values, JoinOption)
      Dim Formatter As CCCSQLLanguageFormatter = SQLLanguageWriter.SQLLanguageFormatter
      SQL = Formatter.SQLStatementBeforeBulkUpdateData & SQL & Formatter.SQLStatementAfterBulkUpdateData
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, data.DataSourceName, data.UserProps)
      AddFilterParameters(cmd, data, filter)
      Using ts As New FENSALIXTransactionScope(data.GetDBInfoQueryWillBeExecutedUsing())
        DataCommandLibrary.CommandExecute(cmd, data)
        ts.Complete()
      End Using
    End Sub

    ''' <summary>
    ''' Inserts the rows, or replaces those whose key is already stored, in batches of literal
    ''' VALUES rows. With no rows given, every row of the table is written.
    ''' </summary>
    Public Sub BulkInsertOrReplace(ByVal Table As FENSALIXDataTable, Optional ByVal Rows() As DataRow = Nothing, Optional ByVal TemplateType As BulkSQLTemplateType? = Nothing, Optional ByVal View As FENSALIXDataViewDataSet = Nothing)
      FENSALIXCheck.CheckNotNothing(Table, "Table")
      If Rows Is Nothing Then Rows = Table.Select()
      Rows = Rows.Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached).ToArray()
      If Rows.Length = 0 Then Exit Sub

      Dim Writer As CCCSQLLanguageWriter = SQLLanguageWriter
      Dim Template As String = BulkInsertOrReplace_GetSQL(Table, If(TemplateType, BulkSQLTemplateType.InsertUpdate), Writer, View)
      Dim BatchSize As Integer = GetBatchSizeForDataScripts()
      Using ts As New FENSALIXTransactionScope(Table.GetDBInfoQueryWillBeExecutedUsing())
        For Start As Integer = 0 To Rows.Length - 1 Step BatchSize
          Dim Batch As DataRow() = Rows.Skip(Start).Take(BatchSize).ToArray()
          Dim SQL As String = Template.Replace("<VALUES>", BulkInsertOrReplace_GetRowsSQL(Table, Batch, Nothing, Nothing, Writer, View))
          If AllowIdentityInsert AndAlso Table.FindIdentityPKColumn() IsNot Nothing Then
            SQL = Writer.SQLLanguageFormatter.SurroundWithIdentityInsert(SQL, Table.DataSourceDefinition.DataSourceRow.DataSourceName)
          End If
          Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, Table.DataSourceName, Table.UserProps)
          cmd.TimeoutType = TimeOutType.LongOperations
          DataCommandLibrary.CommandExecute(cmd, Table)
        Next
        ts.Complete()
      End Using
    End Sub

    ''' <summary>
    ''' The bulk template of the writer's database with the table name and its columns filled in;
    ''' the rows go where it says &lt;VALUES&gt;.
    ''' </summary>
    Public Function BulkInsertOrReplace_GetSQL(ByVal Table As FENSALIXDataTable, ByVal TemplateType As BulkSQLTemplateType, ByVal Writer As CCCSQLLanguageWriter, ByVal View As FENSALIXDataViewDataSet) As String
      Dim Formatter As CCCSQLLanguageFormatter = Writer.SQLLanguageFormatter
      Dim Columns As FENSALIXDataColumn() = GetBulkColumns(Table, Writer, View)
      Dim PKColumns As FENSALIXDataColumn() = Columns.Where(Function(c) c.DataSourceColumnInfo.IsPrimaryKey.GetValueOrDefault()).ToArray()
      Dim OtherColumns As FENSALIXDataColumn() = Columns.Where(Function(c) Not c.DataSourceColumnInfo.IsPrimaryKey.GetValueOrDefault()).ToArray()

      Dim SQL As String = Formatter.GetBulkSQLTemplate(TemplateType, Table.SaveWithoutUsingDBChecks)
      SQL = ExpandRepeat(SQL, "AllColumns", Columns, Formatter)
      SQL = ExpandRepeat(SQL, "PKColumns", PKColumns, Formatter)
      SQL = ExpandRepeat(SQL, "NonePKColumns", OtherColumns, Formatter)
      Return SQL.Replace("<TableName>", Formatter.FormatDBObjectName(Table.DataSourceDefinition.DataSourceRow.DataSourceName))
    End Function

    ''' <summary>
    ''' The rows as literal value lists, "(v1, v2), (v1, v2)", in the column order of
    ''' BulkInsertOrReplace_GetSQL. StartIndex and Count pick a part of the rows.
    ''' </summary>
    Public Function BulkInsertOrReplace_GetRowsSQL(ByVal Table As FENSALIXDataTable, ByVal Rows() As DataRow, ByVal StartIndex As Integer?, ByVal Count As Integer?, ByVal Writer As CCCSQLLanguageWriter, ByVal View As FENSALIXDataViewDataSet) As String
      Dim Formatter As CCCSQLLanguageFormatter = Writer.SQLLanguageFormatter
      Dim Columns As FENSALIXDataColumn() = GetBulkColumns(Table, Writer, View)
      Dim Selected As IEnumerable(Of DataRow) = Rows.Skip(StartIndex.GetValueOrDefault())
      If Count.HasValue Then Selected = Selected.Take(Count.Value)

      Dim sb As New StringBuilder
      For Each Row As DataRow In Selected
        If sb.Length > 0 Then sb.Append(",").AppendLine()
        sb.Append("(")
        For i As Integer = 0 To Columns.Length - 1
          If i > 0 Then sb.Append(", ")
          Dim Value As Object = Row.Item(Columns(i))
          If FENSALIXBlankLibrary.IsBlank(Value) AndAlso Not (TypeOf Value Is String AndAlso Value IsNot Nothing AndAlso CStr(Value).Length > 0) Then
            If Value Is Nothing OrElse Value Is DBNull.Value Then
              sb.Append(Formatter.GetLiteralValueForNULL(Columns(i).DataSourceColumnInfo))
              Continue For
            End If
          End If
          sb.Append(Formatter.GetLiteralValue(Value, True, Columns(i).DataSourceColumnInfo, True))
        Next
        If Writer.UseMultiTenantID Then
          sb.Append(", ").Append(If(Table.UserProps IsNot Nothing, Table.UserProps.TenantID.ToString(), "0"))
        End If
        sb.Append(")")
      Next
      Return sb.ToString()
    End Function

    Private Function GetBulkColumns(ByVal Table As FENSALIXDataTable, ByVal Writer As CCCSQLLanguageWriter, ByVal View As FENSALIXDataViewDataSet) As FENSALIXDataColumn()
      Dim Columns As IEnumerable(Of FENSALIXDataColumn) = Writer.GetListOfColumnsToInsert(Table, True)
      If View IsNot Nothing Then
        Columns = Columns.Where(Function(c) View.Columns.FindByDataViewColumnName(c.ColumnName) IsNot Nothing)
      End If
      Return Columns.ToArray()
    End Function

    Private Shared Function ExpandRepeat(ByVal SQL As String, ByVal ListName As String, ByVal Columns As FENSALIXDataColumn(), ByVal Formatter As CCCSQLLanguageFormatter) As String
      Dim StartTag As String = "<repeatstart:" & ListName & ">"
      Dim Position As Integer = SQL.IndexOf(StartTag, StringComparison.OrdinalIgnoreCase)
      While Position >= 0
        Dim EndPosition As Integer = SQL.IndexOf("<repeatend>", Position, StringComparison.OrdinalIgnoreCase)
        FENSALIXCheck.CheckCondition(EndPosition > Position, "Bulk SQL template has no <repeatend> for " & StartTag)
        Dim Body As String = SQL.Substring(Position + StartTag.Length, EndPosition - Position - StartTag.Length)
        Dim Separator As String = ""
        Dim SeparatorPosition As Integer = Body.IndexOf("<repeatseparator>", StringComparison.OrdinalIgnoreCase)
        If SeparatorPosition >= 0 Then
          Separator = Body.Substring(SeparatorPosition + "<repeatseparator>".Length)
          Body = Body.Substring(0, SeparatorPosition)
        End If
        Dim Parts As New List(Of String)
        For Each col As FENSALIXDataColumn In Columns
          Parts.Add(Body.Replace("<ColumnName>", Formatter.FormatDBObjectName(col.DataSourceColumnInfo.ColumnName)))
        Next
        SQL = SQL.Substring(0, Position) & String.Join(Separator, Parts) & SQL.Substring(EndPosition + "<repeatend>".Length)
        Position = SQL.IndexOf(StartTag, StringComparison.OrdinalIgnoreCase)
      End While
      Return SQL
    End Function

    ''' <summary>
    ''' Narrows the view to the stored columns that a data script writes.
    ''' </summary>
    Public Overridable Sub UpdateViewForScriptingData(ByVal data As FENSALIXDataTable, ByVal View As FENSALIXDataViewDataSet)
      For Each col As FENSALIXDataColumn In SQLLanguageWriter.GetListOfColumnsToInsert(data, True)
        View.Columns.EnsureColumnIsSelected(False, False, col.ColumnName)
      Next
    End Sub

#End Region

#Region " Offline data "

    ''' <summary>
    ''' The physical name of the database that holds the data source's snapshots.
    ''' </summary>
    Public Function GetOfflineDatabaseName(ByVal DataSource As FENSALIXDataSourceDataSet) As String
      Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource)
      If DBInfo Is Nothing Then DBInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
      Return SQLLanguageWriter.FormatDBInfoDatabaseNameWithSuffix(DBInfo)
    End Function

    ''' <summary>
    ''' A view of every column of the data source that is kept offline, with no filter.
    ''' </summary>
    Public Overridable Function BuildSQLForCreatingOfflineDataBuildViewCore(ByVal data As FENSALIXDataTable, ByVal DataSource As FENSALIXDataSourceDataSet) As FENSALIXDataViewDataSet
      Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSource, Nothing)
      For Each rowColumn As FENSALIX_DataSource_ColumnRow In DataSource.Columns.Select()
        Dim col As ICCCAvailableColumn = DataSource.FindByColumnName(rowColumn.DataSourceColumnName)
        If col IsNot Nothing AndAlso SQLLanguageWriter.SQLLanguageFormatter.ShouldColumnBeAvailableOffline(col, DataSource) AndAlso FENSALIXDataViewDataSet.IsValidAvailableColumn(col, View) Then
          View.Columns.EnsureColumnIsSelected(False, False, rowColumn.DataSourceColumnName)
        End If
      Next
      Return View
    End Function

    ''' <summary>
    ''' Creates the empty snapshot table from the live select of the offline columns.
    ''' </summary>
    Public Overridable Function BuildSQLForCreatingOfflineData(ByVal data As FENSALIXDataTable, ByVal DataSource As FENSALIXDataSourceDataSet, ByVal DBObjectNameOverride As String) As String
      Dim Formatter As CCCSQLLanguageFormatter = SQLLanguageWriter.SQLLanguageFormatter
      Dim TableName As String = DBObjectNameOverride
      If FENSALIXBlankLibrary.IsBlank(TableName) Then TableName = DataSource.GetOfflineDBObjectName
      Dim View As FENSALIXDataViewDataSet = BuildSQLForCreatingOfflineDataBuildViewCore(data, DataSource)
      data.AllowSQLParameters = False
      Dim SelectSQL As String = SQLLanguageWriter.BuildSelectQuerySQL(data, DataSource, View, False, 0)
      Return String.Format("SELECT *, 0 AS {0} INTO {1} FROM ({2}) AS {3} WHERE 1 = 0", Formatter.FormatDBObjectName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName), Formatter.FormatDBObjectName(TableName), SelectSQL, Formatter.FormatDBObjectName(DataSource.DataSourceRow.DataSourceName))
    End Function

    ''' <summary>
    ''' Copies the live rows into snapshot 0 of the snapshot table.
    ''' </summary>
    Public Overridable Function BuildSQLForInsertingOfflineData(ByVal data As FENSALIXDataTable, ByVal DataSource As FENSALIXDataSourceDataSet) As String
      Dim Formatter As CCCSQLLanguageFormatter = SQLLanguageWriter.SQLLanguageFormatter
      Dim View As FENSALIXDataViewDataSet = BuildSQLForCreatingOfflineDataBuildViewCore(data, DataSource)
      Dim Names As New List(Of String)
      For Each rowColumn As FENSALIX_DataView_ColumnRow In View.Columns.SelectNonADONETExpressionColumns(DataSource, True)
        If rowColumn.DataViewColumnName <> FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName Then Names.Add(Formatter.FormatDBObjectName(rowColumn.DataViewColumnName))
      Next
      data.AllowSQLParameters = False
      Dim SelectSQL As String = SQLLanguageWriter.BuildSelectQuerySQL(data, DataSource, View, False, 0)
      Dim ColumnList As String = String.Join(", ", Names)
      Return String.Format("INSERT INTO {0} ({1}, {2}) SELECT {1}, 0 FROM ({3}) AS {4}", Formatter.FormatDBObjectName(DataSource.GetOfflineDBObjectName), ColumnList, Formatter.FormatDBObjectName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName), SelectSQL, Formatter.FormatDBObjectName(DataSource.DataSourceRow.DataSourceName))
    End Function

    ''' <summary>
    ''' Indexes the snapshot table on SnapshotID and on each indexed column of the data source.
    ''' </summary>
    Public Overridable Sub AddAllIndexesRequiredForOfflineDataTable(ByVal data As FENSALIXDataTable)
      Dim DataSource As FENSALIXDataSourceDataSet = data.DataSourceDefinition
      Dim Columns As New List(Of String) From {FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName}
      For Each rowColumn As FENSALIX_DataSource_ColumnRow In DataSource.Columns.GetPrimaryKeyColumns()
        Columns.Add(rowColumn.DataSourceColumnName)
      Next
      AddIndexIfMissing(DataSource, DataSource.GetOfflineDBObjectName, Columns)
    End Sub

    ''' <summary>
    ''' Indexes a summary table on SnapshotID and its grouping columns.
    ''' </summary>
    Public Overridable Sub AddAllIndexesRequiredForOfflineSummaryDataTable(ByVal data As FENSALIXDataTable, ByVal View As FENSALIXDataViewDataSet)
      Dim DataSource As FENSALIXDataSourceDataSet = data.DataSourceDefinition
      Dim Columns As New List(Of String) From {FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName}
      For Each rowColumn As FENSALIX_DataView_ColumnRow In View.Columns.SelectVisibleColumns
        If rowColumn.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy AndAlso rowColumn.DataViewColumnName <> FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName Then Columns.Add(rowColumn.DataViewColumnName)
      Next
      AddIndexIfMissing(DataSource, FENSALIXOfflineDataLibrary.GetInstance().FindOfflineAggregatedTableName(data, View), Columns)
    End Sub

    Private Sub AddIndexIfMissing(ByVal DataSource As FENSALIXDataSourceDataSet, ByVal TableName As String, ByVal Columns As List(Of String))
      Dim Formatter As CCCSQLLanguageFormatter = SQLLanguageWriter.SQLLanguageFormatter
      Dim IndexName As String = "IX_" & TableName & "_" & String.Join("_", Columns)
      If IndexName.Length > 120 Then IndexName = IndexName.Substring(0, 120)
      Dim ColumnList As String = String.Join(", ", Columns.Select(Function(c) Formatter.FormatDBObjectName(c)))
      Dim SQL As String = String.Format("IF NOT EXISTS (SELECT * FROM sys.indexes WHERE name = @IndexName) CREATE INDEX {0} ON {1} ({2})", Formatter.FormatDBObjectName(IndexName), Formatter.FormatDBObjectName(TableName), ColumnList)
      Dim cmd As FENSALIXDataCommandParameters = CreateFENSALIXDataCommandParameters(SQL, CommandType.Text, "SCHEMA", UserProps)
      cmd.AddParameter("@IndexName", IndexName)
      cmd.TimeoutType = TimeOutType.LongOperations
      Using ts As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
        DataCommandLibrary.CommandExecute(cmd)
        ts.Complete()
      End Using
    End Sub

#End Region

  End Class

End Namespace
