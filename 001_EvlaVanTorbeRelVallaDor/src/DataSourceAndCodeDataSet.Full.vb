Partial Public Class DataSourceAndCodeDataSet

    ''' <summary>
    ''' Makes sure this data set also holds the columns, links and other child rows of Row's data
    ''' source (loaded once, the first time), and returns this data set.
    ''' </summary>
    Public Function GetFullDataSourceDataSet(ByVal Row As DataSourceAndCodeRow) As DataSourceAndCodeDataSet
        Dim DataSourceID As Guid = Row.DataSourceID.GetValueOrDefault
        If Not Me.Columns.Any(Function(r) r.DataSourceID.GetValueOrDefault = DataSourceID) Then
            LoadChildDataForDataSourceID(DataSourceID)
        End If
        Return Me
    End Function

End Class
