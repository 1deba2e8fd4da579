''' <summary>
''' Adapter for the options table. It overrides Load only to pass the call to the base.
''' </summary>
Public Class CCC_DataSource_OptionsDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

#Region " Methods "

    ''' <summary>
    ''' Retrieves data from the TableAdapter into the DataTable using the DataCommands. Does not use the database where clause.
    ''' </summary>
    ''' <param name="data">DataTable to fill with new data</param>
    ''' <param name="dataView">CCCDataView provided to the TableAdapter to use</param>
    ''' <param name="cmd">PassThru DataCommandParameters to allow code accessing the TableAdapter to specify specific parameters to add to the command.</param>
    ''' <param name="StartRowIndex">The row to use as the first row in the returned CCCDataTable</param>
    ''' <param name="MaximumNumberOfRows">The maximum number of rows to be added to the CCCDataTable</param>
    Public Overrides Sub Load(ByVal data As EvlaVan.TorbeRel.VallaDor.CCCDataTable, ByVal dataView As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal cmd As EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters, ByVal StartRowIndex As System.Nullable(Of Integer), ByVal MaximumNumberOfRows As System.Nullable(Of Integer))
        ' All five arguments pass through unchanged. StartRowIndex and MaximumNumberOfRows may be
        ' Nothing.
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

    End Sub

#End Region

End Class
