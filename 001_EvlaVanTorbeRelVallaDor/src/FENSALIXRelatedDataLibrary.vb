''' <summary>
''' Removes the data kept against records of any data source (notes, attachments, list items)
''' when those records are deleted.
''' </summary>
Public NotInheritable Class FENSALIXRelatedDataLibrary

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Deletes from TableToDeleteFrom every row that belongs to one of the deleted rows: its
    ''' DataSourceIDColumn holds the deleted row's data source and its KeyValueColumn the deleted
    ''' row's key as text. With UseFirstKeyColumnOnly the key is the first primary key column's
    ''' value; otherwise it is the whole primary key (values joined with ", " when it has several
    ''' columns). Rows without a data source or a key are skipped.
    ''' </summary>
    Public Shared Sub DeleteRelatedData(ByVal rows() As DataRow, ByVal TableToDeleteFrom As CCCDataTable,
                                        ByVal KeyValueColumn As DataColumn, ByVal DataSourceIDColumn As DataColumn,
                                        ByVal UseFirstKeyColumnOnly As Boolean)
        If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub
        CCCCheck.CheckNotNothing(TableToDeleteFrom, "TableToDeleteFrom")

        Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TableToDeleteFrom)
        Dim Added As Integer = 0
        Filter.Filters.StartBracketBlock()
        For Each row As DataRow In rows
            Dim RowTable As CCCDataTable = TryCast(row.Table, CCCDataTable)
            If RowTable Is Nothing OrElse RowTable.PrimaryKey.Length = 0 Then Continue For

            Dim Version As DataRowVersion = If(row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Default)
            Dim KeyValue As Object
            If UseFirstKeyColumnOnly OrElse RowTable.PrimaryKey.Length = 1 Then
                KeyValue = row(RowTable.PrimaryKey(0), Version)
            Else
                Dim Parts As New List(Of String)
                For Each KeyColumn As DataColumn In RowTable.PrimaryKey
                    Parts.Add(FENSALIXBlankLibrary.NoBlank(FENSALIXDataTypeConverter.TryConvert(Of String)(row(KeyColumn, Version)), "").Trim)
                Next
                KeyValue = String.Join(", ", Parts)
            End If
            Dim KeyText As String = FENSALIXDataTypeConverter.TryConvert(Of String)(KeyValue)
            If Len(KeyText) = 0 OrElse RowTable.DataSourceID = Guid.Empty Then Continue For

            ' Each record is one bracket (data source AND key); the brackets are ORed together.
            Filter.Filters.StartBracketBlock()
            Filter.Filters.AddRow(If(Added = 0, LogicAndOr.And, LogicAndOr.Or), DataSourceIDColumn, FilterOperator.OperatorEquals, RowTable.DataSourceID, False)
            Filter.Filters.AddRow(LogicAndOr.And, KeyValueColumn, FilterOperator.OperatorEquals, KeyText, False)
            Filter.Filters.EndBracketBlock()
            Added += 1
        Next
        Filter.Filters.EndBracketBlock()

        If Added > 0 Then
            TableToDeleteFrom.TableAdapter.Delete(TableToDeleteFrom, Filter)
        End If
    End Sub

End Class
