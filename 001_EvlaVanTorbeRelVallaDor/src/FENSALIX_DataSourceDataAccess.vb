Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DataSourceDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)
        Dim DSDataTable As FENSALIX_DataSourceDataTable = TryCast(data, FENSALIX_DataSourceDataTable)
        If (DSDataTable IsNot Nothing) Then
            ' This runs after the base load, once the rows are in the table.
            DSDataTable.EnsureDataSourceObjectTypeIsFilledIn()
        End If
    End Sub

    Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As System.Data.DataRow)
        Dim DSDataTable As FENSALIX_DataSourceDataTable = TryCast(data, FENSALIX_DataSourceDataTable)
        If (DSDataTable IsNot Nothing) Then
            DSDataTable.EnsureDataSourceObjectTypeIsFilledIn()
        End If
        ' The object type is filled in before the base save so the rows are written with it.
        MyBase.Save(data, rows)
    End Sub

    Public Overrides Sub DeleteRelatedSystemData(ByVal DeletedRows() As System.Data.DataRow)
        MyBase.DeleteRelatedSystemData(DeletedRows)
        For Each dr As DataRow In DeletedRows
            Dim DSRow As FENSALIX_DataSourceRow = TryCast(dr, FENSALIX_DataSourceRow)
            ' Only OLEDB sources get a physical table removed; a failure is logged and the
            ' rest of the rows still go through.
            If (DSRow IsNot Nothing) AndAlso (DSRow.IsOLEDB) Then
                ' Delete the table that was created for this data source.
                Try
                    CCCOLEDBDataLibrary.DeletePhysicalDataTableForOLEDBDataSource(DSRow)
                Catch ex As Exception
                    ' Trap all errors: no need to report an error for this
                    FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(ex)
                End Try
            End If
        Next
    End Sub

    Public Overrides Function BuildDeleteCommandForFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean) As FENSALIXDataCommandParameters
        Dim cmd As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)
        If (IncludeChildData) Then
            ' Need to also delete data records from related DataSourceColumn and DataSourceLink tables
            Dim ColumnCmd As String = "DELETE FROM [_FENSALIX_DataSource_Column] WHERE DataSourceID IN (SELECT DataSourceID FROM [_FENSALIX_DataSource] {0});" & vbCrLf &
                                      "DELETE FROM [_FENSALIX_DataSource_Link] WHERE ParentDataSourceID IN (SELECT DataSourceID FROM [_FENSALIX_DataSource] {0});" & vbCrLf &
                                      "DELETE FROM [_FENSALIX_DataSource_Link] WHERE ChildDataSourceID IN (SELECT DataSourceID FROM [_FENSALIX_DataSource] {0});" & vbCrLf
            ' The one filter fills all three {0} slots, so child rows are chosen by the same
            ' sources that the base command deletes.
            ColumnCmd = String.Format(ColumnCmd,
            SQLLanguageWriter.BuildWhereClause(filter, True, True, Nothing, False))
            ' The child deletes run before the base delete because their subqueries find the
            ' doomed sources in _FENSALIX_DataSource; once those rows are gone, the column and
            ' link rows would no longer match.
            cmd.CommandText = ColumnCmd & cmd.CommandText
        End If
        Return cmd
    End Function

    Protected Overrides Function CreateSQLLanguageWriter() As CCCSQLLanguageWriter
        Return New FENSALIX_DataSource_SQLLanguageWriter()
    End Function
End Class

''' <summary>
''' SQL Language Writer for Data Sources that only inserts the columns that exist on the
''' physical '_FENSALIX_DataSource' table.
''' </summary>
Friend Class FENSALIX_DataSource_SQLLanguageWriter
    Inherits CCCSQLLanguageWriter

    Public Overrides Function GetListOfColumnsToInsert(ByVal DataTable As FENSALIXDataTable, ByVal AllowIdentityInsert As Boolean) As FENSALIXDataColumn()
        ' This is a copied list, so columns can be removed while the loop walks a separate
        ' array.
        Dim AllCols As New List(Of FENSALIXDataColumn)(MyBase.GetListOfColumnsToInsert(DataTable, AllowIdentityInsert))

        Try
            Dim MetaDataSchema As FENSALIXDatabaseSchemaDataSet = FENSALIXMetaDataLibrary.GetMetaDataSchema(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
            Dim ColsToDeleteFilter As String = MetaDataSchema.DBColumns.ObjectNameColumn.ColumnName & "='_FENSALIX_DataSource' AND " & MetaDataSchema.DBColumns.ColumnNameColumn.ColumnName & "='{0}'"

            ' Only include columns that are part of the _FENSALIX_DataSource table
            For Each Col As FENSALIXDataColumn In AllCols.ToArray
                Dim ColsWithMatchingName() As DataRow = MetaDataSchema.DBColumns.Select(String.Format(ColsToDeleteFilter, Col.ColumnName))
                ' No match in the stored schema means the column is not on
                ' _FENSALIX_DataSource, so it is left out of the insert.
                If (ColsWithMatchingName.Length = 0) Then
                    AllCols.Remove(Col)
                End If
            Next
        Catch ex As Exception
            ' Ignore any unhandled errors in the code logic above. If errors occur, columns that aren't part of the
            ' table may be included, but the correct ones will be inserted.
        End Try

        Return AllCols.ToArray
    End Function
End Class
