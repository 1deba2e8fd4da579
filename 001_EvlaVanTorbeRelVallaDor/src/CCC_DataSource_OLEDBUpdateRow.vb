''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_DataSource_OLEDBUpdateRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_DataSource_OLEDBUpdateDataTable)


    'Instatiate the row from the row builder. Note that this is accessible only within the package
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        ' Rows are created only through the table's NewRowFromBuilder, and this constructor is
        ' reachable only from within the package.
        MyBase.New(rb)
    End Sub

    Public Property DataSourceCaption() As String
        Get
            ' Each getter reads the raw item and converts it with CCCDataTypeConverter to the
            ' property type.
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionColumn))
        End Get
        Set(ByVal value As String)
            ' Each setter writes through CCCDataSetLibrary.SetRowItemData rather than the row
            ' indexer.
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Exposed as nullable even though the column rejects nulls. FindRow and the sync read .Value
    ''' directly.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Forms the unique key together with DataSourceID, so changing it on a row that is in a table
    ''' can clash with another row.
    ''' </summary>
    Public Property LogicalDatabaseName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LogicalDatabaseNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.LogicalDatabaseNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The sync treats a null here as a separate case from a timestamp. It compares two timestamps
    ''' to decide which copy wins.
    ''' </summary>
    Public Property OLEDBFileLastUpdatedUTC() As System.Nullable(Of System.DateTime)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.OLEDBFileLastUpdatedUTCColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            CCCDataSetLibrary.SetRowItemData(Me, Table.OLEDBFileLastUpdatedUTCColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The table caps this column at 255 characters. The sync always copies it together with the
    ''' timestamp.
    ''' </summary>
    Public Property OLEDBPhysicalTableName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.OLEDBPhysicalTableNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.OLEDBPhysicalTableNameColumn, value)
        End Set
    End Property

End Class
