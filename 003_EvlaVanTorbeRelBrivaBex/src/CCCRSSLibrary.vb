#Region "Imports"

Imports EvlaVan.TorbeRel.VallaDor

#End Region

''' <summary>
''' Builds the RSS news table and holds the feed address shared by the whole application.
''' </summary>
Public Class CCCRSSLibrary

#Region "Variables"

    Private Shared _RSSFeedURL As String

#End Region


#Region "Constants"

#Region "RSS File Constants"

    ''' <summary>
    ''' These names match the RSS item element names that ReadXml reads the feed against, so
    ''' renaming one leaves its column empty.
    ''' </summary>
    Public Shared ReadOnly Property TableName() As String
        Get
            Return "item"
        End Get
    End Property

    Public Shared ReadOnly Property TitleColumnName() As String
        Get
            Return "title"
        End Get
    End Property

    Public Shared ReadOnly Property DescriptionColumnName() As String
        Get
            Return "description"
        End Get
    End Property

    Public Shared ReadOnly Property pubDateColumnName() As String
        Get
            Return "pubDate"
        End Get
    End Property


    ''' <summary>
    ''' Not an RSS element: this column is filled from pubDate after the feed is read.
    ''' </summary>
    Public Shared ReadOnly Property DateColumnName() As String
        Get
            Return "Date"
        End Get
    End Property

    Public Shared ReadOnly Property LinkColumnName() As String
        Get
            Return "link"
        End Get
    End Property

#End Region

#End Region

#Region "Live Functions"

    ''' <summary>
    ''' Returns Nothing if the feed address cannot be got or the feed cannot be read, so callers
    ''' must check for it.
    ''' </summary>
    Public Shared Function GetFENSALIXDataTableForTableWithNoMetaData() As FENSALIXDataTable
        ' Create and populate a DataSource
        ' I need to do this, because initially i want to infer the missing metadata, from the initial column definitions
        ' Create and Populate a datasource object. We can't create a datatable object but we can create a datasource , and populate datasource columns with meta data
        Dim CollectionDataSet As New FENSALIXDataSourceDataSet
        Dim DataSource As FENSALIX_DataSourceRow = DirectCast(CollectionDataSet.DataSource.NewRowWithDefaults, FENSALIX_DataSourceRow)
        DataSource.DataSourceID = Guid.NewGuid
        DataSource.DataSourceName = TableName
        DataSource.Caption = TableName
        CollectionDataSet.DataSource.Add_CCC_DataSourceRow(DataSource)

        ' Create and populate some Datasource columns.
        Dim ColTitle As FENSALIX_DataSource_ColumnRow = DirectCast(CollectionDataSet.Columns.NewRowWithDefaults, FENSALIX_DataSource_ColumnRow)
        ColTitle.DataSourceColumnName = TitleColumnName
        ColTitle.CodeDataType = "System.String"
        ColTitle.Caption = "Title" ' But you can see, that I am assigning the Mandatory meta data field
        ColTitle.ColumnType = ColumnType.DBColumn
        CollectionDataSet.Columns.AddRow(ColTitle)

        Dim ColDescription As FENSALIX_DataSource_ColumnRow = DirectCast(CollectionDataSet.Columns.NewRowWithDefaults, FENSALIX_DataSource_ColumnRow)
        ColDescription.DataSourceColumnName = DescriptionColumnName
        ColDescription.CodeDataType = "System.String"
        ColDescription.Caption = "Description" ' But you can see, that I am assigning the Mandatory meta data field
        ColDescription.ColumnType = ColumnType.DBColumn
        CollectionDataSet.Columns.AddRow(ColDescription)

        Dim ColDate1 As FENSALIX_DataSource_ColumnRow = DirectCast(CollectionDataSet.Columns.NewRowWithDefaults, FENSALIX_DataSource_ColumnRow)
        ColDate1.DataSourceColumnName = pubDateColumnName
        ColDate1.CodeDataType = "System.String"
        ColDate1.Caption = "Publish Date" ' But you can see, that I am assigning the Mandatory meta data field
        ColDate1.FieldWidth = 500
        ColDate1.ColumnType = ColumnType.DBColumn
        CollectionDataSet.Columns.AddRow(ColDate1)

        Dim ColDate As FENSALIX_DataSource_ColumnRow = DirectCast(CollectionDataSet.Columns.NewRowWithDefaults, FENSALIX_DataSource_ColumnRow)
        ColDate.DataSourceColumnName = DateColumnName
        ColDate.CodeDataType = "System.DateTime"
        ColDate.Caption = DateColumnName ' But you can see, that I am assigning the Mandatory meta data field
        ColDate.TextFieldFormat = "dd/MM/yyyy"

        ColDate.FieldWidth = 100
        ColDate.ColumnType = ColumnType.DBColumn
        CollectionDataSet.Columns.AddRow(ColDate)

        Dim ColLink As FENSALIX_DataSource_ColumnRow = DirectCast(CollectionDataSet.Columns.NewRowWithDefaults, FENSALIX_DataSource_ColumnRow)
        ColLink.Caption = "Link"
        ColLink.DataSourceColumnName = LinkColumnName
        ColLink.CodeDataType = "System.String"
        ColLink.ColumnType = ColumnType.DBColumn
        CollectionDataSet.Columns.AddRow(ColLink)

        ' Now get the collectionTable from the DataSource
        Dim col As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(CollectionDataSet)
        ' Metadata must be complete before ReadXml, because the columns are defined here and
        ' only then filled from the feed.
        col.InferMissingMetaData()
        ' At this stage we nly have the columns and their metadata defined. - now you can load the data to the newly crwated datatable.

        Dim strRSSFeedURL As String = String.Empty
        Try
            strRSSFeedURL = GetRSSFeedURL()
            col.ReadXml(strRSSFeedURL)
        Catch ex As Exception
            col = Nothing
        End Try

        If col IsNot Nothing Then
            Try
                For Each dr As FENSALIXDataRow In col.Rows
                    ' Parsed in the current culture; a missing or unparsable pubDate leaves
                    ' the row's Date blank and the loop goes on.
                    Dim PubDate As DateTime
                    If DateTime.TryParse(dr(pubDateColumnName).ToString, PubDate) Then dr(DateColumnName) = PubDate
                    If FENSALIXBlankLibrary.IsBlank(dr(LinkColumnName)) Then
                        ' Items without a link point at the feed itself, so every processed
                        ' row has an address.
                        dr(LinkColumnName) = strRSSFeedURL
                    End If
                Next
            Catch ex As Exception
            End Try
            ' The rows come only from the feed, so the table is marked as already loaded and
            ' not to be reloaded.
            col.AllowReloadData = False
            col.HasLoadedData = True ' and that's because the following read xml has populated is with data
        End If
        Return col
    End Function

    Public Shared Property RSSFeedURL() As String
        Get
            Return _RSSFeedURL
        End Get
        Set(ByVal value As String)
            _RSSFeedURL = value
        End Set
    End Property

    ''' <summary>
    ''' A blank shared address falls back to a product-specific one, e.g. product name Ledger
    ''' gives .../prorss/rss/Ledger.aspx.
    ''' </summary>
    Public Shared Function GetRSSFeedURL() As String
        Dim r As String = CCCRSSLibrary.RSSFeedURL
        If FENSALIXBlankLibrary.IsBlank(r) Then
            r = "https://news.example/prorss/rss/" & CCCRSSLibrary.GetProductNameForRSSFeed & ".aspx"
        End If
        Return r
    End Function

    Public Shared Function GetProductNameForRSSFeed() As String
        Return FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
    End Function

#End Region

End Class
