' Gathers the settings needed to build a lookup for one column of a data row, and CreateLookup
' passes them all to FENSALIXLookupFactory.GetLookupForControl. The shorter constructors fill
' their missing arguments with Nothing and forward to the nine-argument constructor, which is the
' only one that stores the values. The column-based constructor reads the lookup settings from the
' column's data source info, then sets the main table name and available columns from the data set
' that owns the column's definition row.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXLookupCreator
    Property ColumnName As String
    Property LookupDatabaseLogicalName As String
    Property LookupDataSourceName As String
    Property LookupDataViewID As Guid?
    Property LookupKeyField As String
    Property Row As FENSALIXDataRow
    Property MainDataTableName As String
    Property AvailableColumns As ICCCAvailableColumnList
    Property ViewFromGrid As FENSALIXDataViewDataSet


    Sub New(Column As FENSALIXDataColumn, Row As FENSALIXDataRow)
        ' The column's LookupDataSourceColumnName becomes the key field; the table name, column
        ' list and view are passed as Nothing here and the first two are filled in below.
        MyClass.New(Column.ColumnName, Column.DataSourceColumnInfo.LookupDatabaseLogicalName, Column.DataSourceColumnInfo.LookupDataSourceName, Column.DataSourceColumnInfo.LookupDataSourceColumnName, Row, Nothing, Nothing, Nothing)
        MainDataTableName = DirectCast(Column.Table.DataSourceDefinitionRow.Table.DataSet, FENSALIXDataSourceDataSet).GetDataTableName
        ' DirectCast raises InvalidCastException if the owning data set is not a
        ' FENSALIXDataSourceDataSet.
        AvailableColumns = DirectCast(Column.Table.DataSourceDefinitionRow.Table.DataSet, FENSALIXDataSourceDataSet)
    End Sub

    Sub New(ColumnName As String, LookupDataSourceName As String, LookupKeyField As String, Row As FENSALIXDataRow, MainDataTableName As String, AvailableColumns As ICCCAvailableColumnList, ViewFromGrid As FENSALIXDataViewDataSet)
        ' Leaves the lookup database logical name as Nothing.
        Me.New(ColumnName, Nothing, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid)
    End Sub
    Sub New(ColumnName As String, LookupDatabaseLogicalName As String, LookupDataSourceName As String, LookupKeyField As String, Row As FENSALIXDataRow, MainDataTableName As String, AvailableColumns As ICCCAvailableColumnList, ViewFromGrid As FENSALIXDataViewDataSet)
        ' Leaves the lookup data view ID as Nothing.
        Me.New(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, Nothing)
    End Sub
    Sub New(ColumnName As String, LookupDatabaseLogicalName As String, LookupDataSourceName As String, LookupKeyField As String, Row As FENSALIXDataRow, MainDataTableName As String, AvailableColumns As ICCCAvailableColumnList, ViewFromGrid As FENSALIXDataViewDataSet, LookupDataViewID As Guid?)
        Me.ColumnName = ColumnName
        Me.LookupDatabaseLogicalName = LookupDatabaseLogicalName
        Me.LookupDataSourceName = LookupDataSourceName
        Me.LookupDataViewID = LookupDataViewID
        Me.LookupKeyField = LookupKeyField
        Me.Row = Row
        Me.MainDataTableName = MainDataTableName
        Me.AvailableColumns = AvailableColumns
        Me.ViewFromGrid = ViewFromGrid
    End Sub
    ''' <summary>
    ''' Reads the current property values, so any change made after construction is used.
    ''' </summary>
    Function CreateLookup() As FENSALIXLookup
        Return FENSALIXLookupFactory.GetLookupForControl(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID)
    End Function
End Class
