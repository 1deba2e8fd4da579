' Defines a collection of available columns tied to a data source definition, found by ID or name,
' listed whole, or built into a view column table optionally including hidden columns.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections
Imports System.ComponentModel


Public Interface ICCCAvailableColumnList

       ReadOnly Property DataSourceDefinition() As FENSALIXDataSourceDataSet

       Function FindByDataSourceColumnID(DataSourceColumnID As Guid) As ICCCAvailableColumn
       Function FindByColumnName(ColumnName As String) As ICCCAvailableColumn


       Function GetAllColumns() As IEnumerable(Of ICCCAvailableColumn)
       Function GetColumnsAsTable(ByVal IncludeHiddenColumns As Boolean, ByVal OriginalView As FENSALIXDataViewDataSet) As FENSALIX_DataView_ColumnDataTable

End Interface
