
''' <summary>
''' Wraps the data source metadata table, adding row construction, default filling, caption
''' derivation, lookups and cache-invalidation names on top of baseCCC_DataSourceDataTable. Rows can
''' come from New_CCC_DataSourceRow or NewCCC_DataSourceRow and are appended through AddRow or
''' Rows.Add. New rows get their defaults from CustomDefaultValues, and a caption is derived when a
''' name is set. The IgnoreMetaData flag is shared state: when set, the cached definition is
''' returned instead of looking it up, and linked-column loading is skipped.
''' EnsureDataSourceObjectTypeIsFilledIn infers a missing object type for each row from its SQL
''' text, OLE DB file path or stored value.
''' </summary>
Public Class CCC_DataSourceDataTable
    Inherits baseCCC_DataSourceDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read; this overload differs from the public constructor only in lacking
    ''' the Obsolete attribute, so calling it raises no obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Backs IgnoreMetaData, which changes what FindDataSourceDefinition and
    ''' SetLinkedColumnValuesFromDataSet return.
    ''' </summary>
    Private _IgnoreMetaData As Boolean

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    Public Property IgnoreMetaData() As Boolean
        Get
            Return _IgnoreMetaData
        End Get
        Set(value As Boolean)
            _IgnoreMetaData = value
        End Set
    End Property
    Public Overrides Function FindDataSourceDefinition() As CCCDataSourceDataSet
        If IgnoreMetaData Then
            ' Returns the definition already held by the base class rather than resolving it
            ' again.
            Return m_dstDataSourceDefinition
        Else
            Return MyBase.FindDataSourceDefinition()
        End If
    End Function


    Public Sub Add_CCC_DataSourceRow(ByVal Row As CCC_DataSourceRow)
        MyBase.AddRow(Row)
    End Sub

    ''' <summary>
    ''' The new row's Caption is the same as the given name.
    ''' </summary>
    Public Sub Add_CCC_DataSourceRow(ByVal DataSourceName As String)
        Dim Row As CCC_DataSourceRow = Me.New_CCC_DataSourceRow(DataSourceName)
        Me.Add_CCC_DataSourceRow(Row)
    End Sub

    Public Function AddCCC_DataSourceRow(ByVal DataSourceID As Guid, ByVal DataSourceName As String, ByVal Caption As String) As CCC_DataSourceRow
        CCCCheck.CheckNotNothing(DataSourceID, "DataSourceID")
        Dim Row As CCC_DataSourceRow = Me.NewCCC_DataSourceRow(DataSourceID, DataSourceName, Caption)
        ' Uses Rows.Add directly, unlike Add_CCC_DataSourceRow, which goes through AddRow.
        Me.Rows.Add(Row)
        Return Row
    End Function


    Public Function New_CCC_DataSourceRow(ByVal DataSourceName As String) As CCC_DataSourceRow
        Dim Row As CCC_DataSourceRow = Me.NewRow()
        Row.DataSourceName = DataSourceName
        Row.Caption = DataSourceName
        Return Row
    End Function
    Public Function New_CCC_DataSourceRow(ByVal DataSourceName As String, ByVal DescriptiveText As String) As CCC_DataSourceRow
        Dim Row As CCC_DataSourceRow = Me.New_CCC_DataSourceRow(DataSourceName)
        Row.DescriptiveText = DescriptiveText
        ' Both text fields start with the same value.
        Row.OverriddenDescriptiveText = DescriptiveText
        Return Row
    End Function


    Public Function NewCCC_DataSourceRow(ByVal DataSourceID As Guid, ByVal DataSourceName As String, ByVal Caption As String) As CCC_DataSourceRow
        CCCCheck.CheckNotNothing(DataSourceID, "DataSourceID")
        Dim Row As CCC_DataSourceRow = Me.NewRow()
        Row.DataSourceID = DataSourceID
        Row.DataSourceName = DataSourceName
        Row.Caption = Caption
        Return Row
    End Function

    Public Overrides Sub CustomDefaultValues(Row As CCC_DataSourceRow)
        CCCCheck.CheckNotNothing(Row, "Row")

        ' Every call generates a fresh ID, so each defaulted row gets its own key.
        Row.DataSourceID = Guid.NewGuid()
        Row.IsAvailableForImports = False
        Row.IsAvailableForReports = True
        Row.IsAvailableForMessages = True
        Row.IsAvailableForTriggering = False
        Row.IsFixed = False
        Row.SupportsNotes = False
        Row.CacheLevel = CacheLevel.Never
        Row.IsTempTable = False
        ' This default comes from the shared metadata library instance, not from a constant.
        Row.AllowColumnPermissions = CCCbaseSharedReplaceableLibrary(Of CCCMetaData).GetInstance.GetDefaultValueForFieldLevelPermissionsOnColumns
        Row.IsPerson = False
        Row.DataSourceAvailability = DataToUse.OnlineOnly
        Row.SupportsLists = True
        Row.DailySnapshot = False
        Row.WeeklySnapshot = False
        Row.MonthlySnapshot = False
        ' Stamps the current user and time as the row's last modifier.
        Row.LastModifiedBy = GetCurrentUserName()
        Row.LastModifiedDate = CCCDateTimeLibrary.Now()
        Row.DataSourceObjectType = DataSourceObjectType.Standard
        Row.WarningWillBeRemoved = False
        Row.IncludeInHelp = False
        Row.IsSimpleLookup = False
        Row.IsAzureADTeam = False
    End Sub

    Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of CCC_DataSourceRow))
        ' Fires only when the name changes to a non-blank value; an existing non-blank caption is
        ' never overwritten.
        If e.Column Is Me.DataSourceNameColumn AndAlso Not CCCBlankLibrary.IsBlank(e.Row.DataSourceName) Then
            If CCCBlankLibrary.IsBlank(e.Row.Caption) Then
                e.Row.Caption = CCCFieldLibrary.ChangeDBColumnNameToCaption(e.Row.DataSourceName)
            End If
        End If
        ' The base update runs after the caption has been derived.
        MyBase.CustomAutoUpdateColumn(e)
    End Sub
    Protected Overrides Sub ValidateIndividualColumn(Row As CCCDataRow, Col As CCCDataColumn)
        ' Throws InvalidCastException if the row is not a CCC_DataSourceRow.
        Dim DSRow As CCC_DataSourceRow = DirectCast(Row, CCC_DataSourceRow)
        ' Fixed rows skip per-column validation completely.
        If Not DSRow.IsFixed Then
            MyBase.ValidateIndividualColumn(DSRow, Col)
        End If
    End Sub


    Public Shared Function DataSourceHasSinglePrimaryKey(ByVal DataSourceID As Guid, Optional ByVal UserProps As CCCUserProps = Nothing) As Boolean
        Return CCC_DataSourceDataTable.DataSourceHasSinglePrimaryKey(CCCMetaData.GetDataSource(DataSourceID, UserProps))
    End Function
    Public Shared Function DataSourceHasSinglePrimaryKey(ByVal DataSource As CCCDataSourceDataSet) As Boolean
        ' Only an exact count of one gives True; no key or a composite key gives False.
        Return DataSource.Columns.GetPrimaryKeyColumns.Count = 1
    End Function

    Public Shared Function GetDataSourceDataSourcesToInvalidateCache() As String()
        ' An upper bound of 3 gives four elements.
        Dim DataSources(3) As String
        DataSources(0) = "_CCC_DataSource"
        DataSources(1) = "_CCC_DataSource_Column"
        DataSources(2) = "_CCC_DataSource_Link"
        DataSources(3) = "_CCC_vDataSourceLink"
        Return DataSources
    End Function

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return CCC_DataSourceDataTable.GetDataSourceDataSourcesToInvalidateCache()
    End Function

    Public Overrides Sub AddColumnsForLoadingRowToEdit(View As CCCDataViewDataSet)
        ' At design time the base chooses the columns; otherwise every data source table column
        ' from the default database info is added.
        If CCCEnvironmentLibrary.IsDesignTime Then
            MyBase.AddColumnsForLoadingRowToEdit(View)
        Else
            'In production, add all the columns automatically
            CCCMetaDataLibrary.AddColumnsForDataSourceTable(View.Columns, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        End If

    End Sub


    Public Overrides Function SetLinkedColumnValuesFromDataSet(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, ColumnsNeeded() As CCCDataColumn) As CCCDataColumn()
        If Not Me.IgnoreMetaData Then
            Return MyBase.SetLinkedColumnValuesFromDataSet(Row, ColumnsAlreadyLoaded, ColumnsNeeded)
        Else
            ' An empty array means no linked columns were set.
            Return New CCCDataColumn() {}
        End If
    End Function

    Public Shared Function ShouldAddSnapshotIDColumn(DataSource As CCCDataSourceDataSet) As Boolean
        If CCCDatabaseConnectInfo.CurrentDBInfo IsNot Nothing Then
            ' AndAlso binds tighter than OrElse, so the test below reads (major 18 and minor at
            ' least 1) or major at least 19. For example, 18.0 gives False, 18.1 gives True, 17.5
            ' gives False and 20.0 gives True.
            If Not CCCBlankLibrary.IsBlank(CCCDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion) AndAlso CCCDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion.MajorVersion > 0 Then
                'The SnapshotID column is added for databases of version 18.1 or later.
                If CCCDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion.MajorVersion = 18 AndAlso CCCDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion.MinorVersion >= 1 OrElse CCCDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion.MajorVersion >= 19 Then
                    Return True
                Else
                    Return False
                End If

            Else
                'There's a database connection, but it doesn't give a valid CAF Version.
                Return True
            End If
        Else
            'No current database.
            Return False
        End If
    End Function

    Private Function GetSourceObjectTypeFromRow(row As CCC_DataSourceRow) As DataSourceObjectType
        ' The SQL text is read only if its column was loaded or the row is new, so unloaded values
        ' are never consulted. Non-blank SQL text takes precedence over everything else.
        If (Me.SQLTextColumn.IsColumnLoaded OrElse Me.SQLTextColumn.IsColumnLoadedIgnore) OrElse row.RowState = DataRowState.Added Then
            If Not CCCBlankLibrary.IsBlank(row.SQLText) Then
                Return DataSourceObjectType.SQLText
            End If
        End If
        If (Me.OLEDBFilePathColumn.IsColumnLoaded OrElse Me.OLEDBFilePathColumn.IsColumnLoadedIgnore) OrElse row.RowState = DataRowState.Added Then
            If Not CCCBlankLibrary.IsBlank(row.OLEDBFilePath) Then
                ' With OLE DB sources turned off, any file path gives Standard.
                If CCCFeatures.AllowOLEDBDataSources = False Then
                    Return DataSourceObjectType.Standard
                End If
                ' Lowercasing makes the extension test case-insensitive; "Sales.XLSX" becomes
                ' "sales.xlsx" and gives Excel.
                Dim OLEDBString As String = LCase(row.OLEDBFilePath)
                If OLEDBString.EndsWith(".accdb") OrElse OLEDBString.EndsWith(".mdb") Then
                    Return DataSourceObjectType.Access
                ElseIf OLEDBString.EndsWith(".xls") OrElse OLEDBString.EndsWith(".xlsx") Then
                    Return DataSourceObjectType.Excel
                Else
                    ' An unrecognised extension returns the enum's zero value.
                    Return Nothing
                End If
            End If
        End If
        ' The stored value is kept only when it is StoredProcedure; null or any other value
        ' becomes Standard.
        Dim DataSourceObjectTypeFromRow As DataSourceObjectType? = CCCDataTypeConverter.Convert(Of DataSourceObjectType?)(row(DataSourceObjectTypeColumn.ColumnName))
        If DataSourceObjectTypeFromRow IsNot Nothing AndAlso DataSourceObjectTypeFromRow = DataSourceObjectType.StoredProcedure Then
            Return DataSourceObjectType.StoredProcedure
        Else
            Return DataSourceObjectType.Standard
        End If
    End Function
    Friend Sub EnsureDataSourceObjectTypeIsFilledIn()
        For Each row As CCC_DataSourceRow In Me
            ' A row is recomputed unless its column is loaded and it already holds a value.
            If Not (Me.DataSourceObjectTypeColumn.IsColumnLoaded AndAlso row.DataSourceObjectType IsNot Nothing) Then
                row.DataSourceObjectType = GetSourceObjectTypeFromRow(row)
                ' Marks the column as filled so that later code treats the inferred values as
                ' loaded.
                Me.DataSourceObjectTypeColumn.IsColumnLoadedIgnore = True
            End If
        Next
    End Sub

    Public Overrides Function CreateLookup(ByVal Column As CCCDataColumn, ByVal Row As CCC_DataSourceRow, ByVal ViewFromGrid As CCCDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup
        ' The base lookup is built first; for the object type column it is discarded and replaced.
        Dim ReturnValue As CCCLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column
            Case Me.DataSourceObjectTypeColumn
                ' The choices come directly from the DataSourceObjectType enum.
                ReturnValue = CCCLookupFactory.GetLookupFromEnum(Of DataSourceObjectType)(True, "ObjectType")
            Case Me.DatabaseNameColumn
                'The subclass of CCCLookup used for this allows reloading the table to change the Lookup table for no reason.  This is unnecessary and calculation-intensive.
                ReturnValue.Load()
                ReturnValue.DataTable.AllowReloadData = False
        End Select

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Because this override is empty, the base default processing never runs for these rows.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
        'MetaData doesn't process CreateDefault for these columns
    End Sub

    ''' <summary>
    ''' Because this override is empty, these rows keep the linked-column values they already have.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
        'MetaData doesn't process linking columns for this table
    End Sub
End Class
