' Looks up the one note info row attached to a data row, keyed by data source ID and primary key
' value. The row overload takes both values from the row and passes them to the ID-and-key
' overload, which filters a view over a new table from CCCObjectFactory and loads matches through
' the table adapter.
Option Strict On
Option Explicit On

Public Class CCC_vNoteInfoDataTable
    Inherits baseCCC_vNoteInfoDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Shared Function FindNoteInfoForDataRow(DataSourceID As Guid, KeyValue As Object) As CCC_vNoteInfoRow
        Dim NoteDataTable = CCCObjectFactory.CreateObject(Of CCC_vNoteInfoDataTable)
        Dim NoteDataView = CCCDataViewDataSet.CreateDataView(NoteDataTable)

        NoteDataView.Columns.AddDBColumns(False, False)
        NoteDataView.Filters.SetColumnFilter(NoteDataTable.DataSourceIDColumn, DataSourceID)
        NoteDataView.Filters.SetColumnFilter(NoteDataTable.RowPrimaryKeyValueColumn, KeyValue)
        NoteDataTable.TableAdapter.Load(NoteDataTable, NoteDataView)

        ' Zero matches and several matches both return Nothing, so callers must handle a missing
        ' result.
        If NoteDataTable.Count = 1 Then
            Return NoteDataTable.Item(0)
        Else
            Return Nothing 'There should really only be one instance of one note for a row. This ideologically should always be 1.
        End If
    End Function

    Public Shared Function FindNoteInfoForDataRow(ByVal Row As CCCDataRow) As CCC_vNoteInfoRow
        ' Because of GetValueOrDefault, a row without a DataSourceID is still looked up instead of
        ' throwing.
        Dim DataSourceID = Row.Table.DataSourceDefinitionRow.DataSourceID.GetValueOrDefault
        Dim RowPrimaryKeyValue = Row.RowPrimaryKey

        Return FindNoteInfoForDataRow(DataSourceID, RowPrimaryKeyValue)
    End Function
End Class
