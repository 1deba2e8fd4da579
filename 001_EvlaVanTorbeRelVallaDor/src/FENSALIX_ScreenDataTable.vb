''' <summary>
''' Adds screen-record helpers on top of the generated screen table: creating a row whose name,
''' caption and screen fields share one truncated value, narrowing data-source lookups to fixed data
''' sources, and finders that load screens by main data source ID, by alternate data source ID or by
''' screen name. Each finder creates a fresh table from the factory, builds a filtered view over all
''' columns, loads through the table adapter and returns the loaded rows, so the results are
''' separate from any other table instance.
''' </summary>
Public Class FENSALIX_ScreenDataTable
    Inherits baseFENSALIX_ScreenDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' The name is limited to 100 through TruncateText before it is copied, so the caption and
    ''' screen fields hold the same shortened value. The row is added to this table only and is not
    ''' saved.
    ''' </summary>
    Public Overloads Function AddRow(ByVal ScreenName As String, ByVal DataSourceID As Nullable(Of Guid)) As FENSALIX_ScreenRow
        Dim RowToAdd As FENSALIX_ScreenRow = Me.NewRow()
        RowToAdd.ScreenName = FENSALIXStringLibrary.TruncateText(100, ScreenName)
        RowToAdd.ScreenCaption = RowToAdd.ScreenName
        RowToAdd.Screen = RowToAdd.ScreenName
        RowToAdd.MainDataSourceID = DataSourceID
        Me.AddRow(RowToAdd)

        Return RowToAdd
    End Function

    ''' <summary>
    ''' When the lookup targets the data source table, it is narrowed to rows where IsFixed is True,
    ''' loaded immediately, and then extended with the embedded data sources. Lookups on any other
    ''' table pass through unchanged.
    ''' </summary>
    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_ScreenRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim lkup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Dim DataSourceTable As FENSALIX_DataSourceDataTable = TryCast(lkup.DataTable, FENSALIX_DataSourceDataTable)
        If DataSourceTable IsNot Nothing Then
            lkup.DataView.Filters.SetColumnFilter(DataSourceTable.IsFixedColumn, True)
            DataSourceTable.TableAdapter.Load(DataSourceTable, lkup.DataView)
            FENSALIXMetaData.AddAllEmbeddedDataSources(DataSourceTable)
        End If

        Return lkup
    End Function

    ''' <summary>
    ''' Rejects a null or empty ID list. A single ID uses an equality filter. Several IDs build an
    ''' in-list filter of braced GUIDs joined by commas, so IDs a and b give "{a},{b}".
    ''' </summary>
    Public Shared Function FindScreensForDataSource(ByVal ParamArray DataSourceIDs() As Guid) As FENSALIX_ScreenRow()
        FENSALIXCheck.CheckCondition(DataSourceIDs IsNot Nothing AndAlso DataSourceIDs.Length > 0, "At least 1 data source ID must be specified")
        Dim ScreenTable As FENSALIX_ScreenDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ScreenDataTable)
        Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ScreenTable)
        vw.Columns.AddAllColumns()
        If DataSourceIDs.Length = 1 Then
            vw.Filters.SetColumnFilter(ScreenTable.MainDataSourceIDColumn, DataSourceIDs(0))
        Else
            Dim GuidsBuilder As New Text.StringBuilder()
            For Each DataSourceID As Guid In DataSourceIDs
                If GuidsBuilder.Length > 0 Then
                    GuidsBuilder.Append(",")
                End If
                GuidsBuilder.Append("{").Append(DataSourceID.ToString).Append("}")
            Next
            vw.Filters.SetColumnFilter(ScreenTable.MainDataSourceIDColumn, GuidsBuilder.ToString(), FilterOperator.OperatorInList)
        End If

        ScreenTable.TableAdapter.Load(ScreenTable, vw)
        ' Select with no arguments returns every row loaded by the filtered query.
        Return ScreenTable.Select()

    End Function

    ''' <summary>
    ''' Uses the same filter building as FindScreensForDataSource, but queries the alternate data
    ''' source link table and returns its rows, not screen rows.
    ''' </summary>
    Public Shared Function FindScreensForAlternateDataSource(ByVal ParamArray DataSourceIDs() As Guid) As FENSALIX_Screen_AlternateDataSourceRow()
        FENSALIXCheck.CheckCondition(DataSourceIDs IsNot Nothing AndAlso DataSourceIDs.Length > 0, "At least 1 data source ID must be specified")
        Dim ScreenDSTable As FENSALIX_Screen_AlternateDataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Screen_AlternateDataSourceDataTable)
        Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ScreenDSTable)
        vw.Columns.AddAllColumns()
        If DataSourceIDs.Length = 1 Then
            vw.Filters.SetColumnFilter(ScreenDSTable.DataSourceIDColumn, DataSourceIDs(0))
        Else
            Dim GuidsBuilder As New Text.StringBuilder()
            For Each DataSourceID As Guid In DataSourceIDs
                If GuidsBuilder.Length > 0 Then
                    GuidsBuilder.Append(",")
                End If
                GuidsBuilder.Append("{").Append(DataSourceID.ToString).Append("}")
            Next
            vw.Filters.SetColumnFilter(ScreenDSTable.DataSourceIDColumn, GuidsBuilder.ToString(), FilterOperator.OperatorInList)
        End If

        ScreenDSTable.TableAdapter.Load(ScreenDSTable, vw)
        Return ScreenDSTable.Select()

    End Function

    ''' <summary>
    ''' Returns Nothing without querying when only basic metadata is available. It also returns
    ''' Nothing when no screen, or more than one screen, has this name.
    ''' </summary>
    Public Shared Function FindScreenRow(ByVal strFormName As String) As FENSALIX_ScreenRow
        If FENSALIXMetaData.BasicMetaDataOnly Then
            Return Nothing
        End If

        Dim ScreenTable As FENSALIX_ScreenDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ScreenDataTable)
        Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ScreenTable)
        vw.Columns.AddAllColumns()
        vw.Filters.SetColumnFilter(ScreenTable.ScreenNameColumn, strFormName)

        ScreenTable.TableAdapter.Load(ScreenTable, vw)
        If ScreenTable.Count = 1 Then
            Return ScreenTable(0)
        End If

        Return Nothing
    End Function

End Class
