Imports EvlaVan.TorbeRel.VallaDor.DataAccess



''' <summary>
''' Provides data access api for the _FENSALIX_DataSource_SnapshotIndex data table
''' </summary>
Public Class FENSALIX_DataSource_SnapshotIndexDataTable
    Inherits baseFENSALIX_DataSource_SnapshotIndexDataTable

    ''' <summary>
    ''' Direct construction warns; create this table through FENSALIXObjectFactory instead.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For use only by the the FENSALIXObjectFactory
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' The Boolean is never read. It only gives the factory a constructor without the
        ' Obsolete warning.
        MyBase.New()
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        'Add code here to allow for any modifications to the automatically generated select command text
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_DataSource_SnapshotIndexRow)
        MyBase.CustomDefaultValues(Row)
        ' Set after the base defaults so every new index row gets its own key.
        Row.DataSourceSnapshotIndexID = Guid.NewGuid
    End Sub

    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_DataSource_SnapshotIndexRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        'Add custom lookup rules for a specific column here. Remove this function if no custom lookup logic is needed for any columns in this data table

        Dim Result As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        ' Only the IndexColumnNames lookup is narrowed; every other column keeps the base
        ' lookup.
        If Column.ColumnName = IndexColumnNamesColumn.ColumnName Then
            'Limit columns to only key fields belonging to the datasource
            Dim ColumnDT As FENSALIX_DataSource_ColumnDataTable = TryCast(Result.DataTable, FENSALIX_DataSource_ColumnDataTable)
            If ColumnDT IsNot Nothing Then
                Dim DatasourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(DataSourceIDColumn, Row, ViewFromGrid)
                ' Without a data source ID on the row or view, the lookup stays unfiltered.
                If DatasourceID.HasValue Then
                    ResetDataViewForKeyFieldsLookup(Result.DataView, ColumnDT, DatasourceID.Value)
                End If
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Lists only DB columns of the given data source, with key columns first and then by name.
    ''' </summary>
    Private Shared Sub ResetDataViewForKeyFieldsLookup(View As FENSALIXDataViewDataSet, data As FENSALIX_DataSource_ColumnDataTable, DatasourceID As Guid)
        'Change dataview columns, filters and sortorders
        View.Columns.Clear()
        View.Columns.AddPKColumns()
        View.Columns.EnsureColumnIsSelected(True, False, data.DataSourceColumnNameColumn)
        View.Columns.EnsureColumnIsSelected(True, False, data.IsPrimaryKeyColumn)
        View.Filters.Clear()
        View.Filters.SetColumnFilter(data.DataSourceIDColumn, DatasourceID)
        View.Filters.SetColumnFilter(data.ColumnTypeColumn, ColumnType.DBColumn)
        View.SortOrders.Clear()
        ' Descending on IsPrimaryKey puts True before False.
        View.SortOrders.SetColumnSortOrder(SortDirection.Descending, data.IsPrimaryKeyColumn)
        View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, data.DataSourceColumnNameColumn) 'Sort by this column to create some consistency across multiple records
    End Sub

    ''' <summary>
    ''' Only DB-type columns are offered; FENSALIXOfflineDataLibrary decides which of those
    ''' qualify.
    ''' </summary>
    Public Shared Function GetColumnsThatCanPotentiallyByDefaultedInAsIndexes(AllColumnsToConsider As FENSALIX_DataSource_ColumnDataTable) As FENSALIX_DataSource_ColumnRow()
        Dim Result As New List(Of FENSALIX_DataSource_ColumnRow)
        For Each col As FENSALIX_DataSource_ColumnRow In AllColumnsToConsider
            If col.ColumnType.HasValue AndAlso col.ColumnType.Value = ColumnType.DBColumn Then
                If FENSALIXOfflineDataLibrary.ShouldColumnBeAddedAsAnIndexByDefault(col) Then
                    Result.Add(col)
                End If
            End If
        Next
        Return Result.ToArray
    End Function

    ''' <summary>
    ''' Returns only qualifying columns that no loaded index already uses.
    ''' </summary>
    Private Function GetColumnsToAddAsIndexes(AllColumnsToConsider As FENSALIX_DataSource_ColumnDataTable) As FENSALIX_DataSource_ColumnRow()
        'Get a list of the column names of any existing indexes
        Dim IndexNamesMap As New Dictionary(Of String, Boolean)
        For Each Index As FENSALIX_DataSource_SnapshotIndexRow In Me
            Dim ListOfIndexColumnNames As String() = Index.IndexColumnNames.Split(","c)
            For Each IndexColumn As String In ListOfIndexColumnNames
                ' Lowercased so matching ignores case. A column counts as indexed even inside
                ' a multi-column index. For example, "OrderID,CustomerID" adds orderid and
                ' customerid, so a column named CustomerId is skipped.
                IndexNamesMap(LCase(IndexColumn)) = True
            Next
        Next

        Dim AllColumnsToAdd() As FENSALIX_DataSource_ColumnRow = GetColumnsThatCanPotentiallyByDefaultedInAsIndexes(AllColumnsToConsider)
        Dim Result As New List(Of FENSALIX_DataSource_ColumnRow)
        For Each col As FENSALIX_DataSource_ColumnRow In AllColumnsToAdd
            'Only add the column if it doesn't already have an index defined with that column name
            If IndexNamesMap.ContainsKey(LCase(col.DataSourceColumnName)) = False Then
                Result.Add(col)
            End If
        Next
        Return Result.ToArray
    End Function


    Protected Overridable Sub SetDefaultIndexesCore(DataSourceID As Guid, DataSourceColumns As FENSALIX_DataSource_ColumnDataTable)
        FENSALIXCheck.CheckNotNothing(DataSourceColumns, NameOf(DataSourceColumns))

        'Add an index for each column that needs it
        Dim ColumnsToAdd() As FENSALIX_DataSource_ColumnRow = GetColumnsToAddAsIndexes(DataSourceColumns)
        ' Each column gets a single-column index named after it.
        For Each Col As FENSALIX_DataSource_ColumnRow In ColumnsToAdd
            Dim NewRow As FENSALIX_DataSource_SnapshotIndexRow = NewRowWithDefaults()
            NewRow.DataSourceID = DataSourceID
            NewRow.IndexName = Col.DataSourceColumnName
            NewRow.IndexColumnNames = Col.DataSourceColumnName
            Me.Rows.Add(NewRow)
        Next
    End Sub

    Public Shared Sub SetDefaultIndexes(DataSource As FENSALIXDataSourceDataSet)
        'Add default indexes if they aren't already present
        FENSALIXCheck.CheckNotNothing(DataSource, NameOf(DataSource))
        Dim IndexDT As FENSALIX_DataSource_SnapshotIndexDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_SnapshotIndexDataTable)()
        Dim IndexView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(IndexDT)
        ' Only this data source's indexes are loaded, so the duplicate check in
        ' GetColumnsToAddAsIndexes sees just those.
        IndexView.Filters.SetColumnFilter(IndexDT.DataSourceIDColumn, DataSource.DataSourceRow.DataSourceID.Value)
        IndexView.Columns.AddAllColumns(False, False)
        IndexDT.TableAdapter.Load(IndexDT, IndexView)

        ' Both the new rows and the duplicate check use the same data source ID.
        IndexDT.SetDefaultIndexesCore(DataSource.DataSourceRow.DataSourceID.Value, DataSource.Columns)

        IndexDT.TableAdapter.Save(IndexDT)
    End Sub

    Public Shared Sub ClearIndexesForDataSource(DataSourceID As Guid)
        'Remove all indexes belonging to this data source
        Dim IndexDT As FENSALIX_DataSource_SnapshotIndexDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_SnapshotIndexDataTable)()
        Dim IndexView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(IndexDT)
        IndexView.Filters.SetColumnFilter(IndexDT.DataSourceIDColumn, DataSourceID)
        ' The delete runs against the filtered view, so only this data source's indexes are
        ' removed and nothing needs to be loaded first.
        IndexDT.TableAdapter.Delete(IndexDT, IndexView)
    End Sub
End Class
