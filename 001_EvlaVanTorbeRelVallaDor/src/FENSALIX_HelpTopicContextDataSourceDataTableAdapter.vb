' After the base load fills the table, fills in blank DataSourceCaption values from the data
' source list, but only when the requested view includes that column. The list is fetched at most
' once per call, and only when a blank caption is found. The captions are then accepted, so they
' do not show as pending edits.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_HelpTopicContextDataSourceDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As System.Nullable(Of Integer), ByVal MaximumNumberOfRows As System.Nullable(Of Integer))
        Dim dt As FENSALIX_HelpTopicContextDataSourceDataTable
        Dim row As FENSALIX_HelpTopicContextDataSourceRow

        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        dt = TryCast(data, FENSALIX_HelpTopicContextDataSourceDataTable)

        If dataView.Columns.ContainsColumn(dt.DataSourceCaptionColumn.ColumnName) Then
            Dim dtDataSource As FENSALIX_DataSourceDataTable

            dtDataSource = Nothing
            For Each row In data.Select()
                ' Len treats Nothing as zero, so a null caption is filled too. A row whose
                ' DataSourceID is not in the list keeps its blank caption.
                If Len(row.DataSourceCaption) = 0 Then
                    If dtDataSource Is Nothing Then
                        dtDataSource = FENSALIXMetaData.GetDataSourceList(False, UserProps)
                    End If
                    Dim dataSourceRow As FENSALIX_DataSourceRow
                    dataSourceRow = dtDataSource.FindByDataSourceID(row.DataSourceID)
                    If dataSourceRow IsNot Nothing Then
                        row.DataSourceCaption = dataSourceRow.Caption
                    End If
                End If
            Next

            data.AcceptChanges()
        End If
    End Sub

End Class
