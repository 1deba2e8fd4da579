Partial Public Class FENSALIXDataSet

    ''' <summary>
    ''' Saves the data set so that, for each given relation, the child rows in memory replace the
    ''' child rows held in the database for the parent rows in memory: those database rows are
    ''' deleted and the child rows in memory are written again as new rows. All of it is one
    ''' transaction.
    ''' </summary>
    Protected Sub SaveWithReplaceChildData(ByVal RelationsToReplace As DataRelation())
        Using TS As New FENSALIXTransactionScope()
            For Each Relation As DataRelation In RelationsToReplace
                Dim ChildTable As CCCDataTable = TryCast(Relation.ChildTable, CCCDataTable)
                If ChildTable Is Nothing Then Continue For
                Dim ParentRows As DataRow() = Relation.ParentTable.Select()
                If ParentRows.Length = 0 Then Continue For

                Dim Filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ChildTable)
                CCCDataSetLibrary.AddFilterForRelatedRows(Filter.Filters, ParentRows, Relation.ParentColumns, Relation.ChildColumns)
                ChildTable.TableAdapter.Delete(ChildTable, Filter)

                ' The database copies are gone: deleted rows are dropped, the rest are inserted.
                For Each Row As DataRow In ChildTable.Rows.Cast(Of DataRow).ToArray()
                    Select Case Row.RowState
                        Case DataRowState.Deleted
                            Row.AcceptChanges()
                        Case DataRowState.Unchanged
                            Row.SetAdded()
                        Case DataRowState.Modified
                            Row.AcceptChanges()
                            Row.SetAdded()
                    End Select
                Next
            Next

            Save()
            TS.Complete()
        End Using
    End Sub

End Class
