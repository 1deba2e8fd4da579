'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Dashboard_GetUserReportsRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_GetUserReportsDataTable)

#Region "Constructor and class methods"

    ''' <summary>
    ''' Protected Friend, so rows come from the table's NewRowFromBuilder rather than from
    ''' callers.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)

    End Sub

#End Region

#Region "Column properties"

    '''<summary>
    '''This property represents the DataColumn row item "DashboardAlternateReportID".
    '''</summary>
    Public Property DashboardAlternateReportID As System.Nullable(Of System.Guid)
        Get
            ' Every property reads through the table's column getters and writes through
            ' SetRowItemData rather than the row indexer.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DashboardAlternateReportIDColumn))
        End Get
        Set(ByVal [Value] As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DashboardAlternateReportIDColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "IsSSRSReport".
    '''</summary>
    Public Property IsSSRSReport As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsSSRSReportColumn))
        End Get
        Set(ByVal [Value] As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSSRSReportColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "ReplacementReportID".
    '''</summary>
    Public Property ReplacementReportID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReplacementReportIDColumn))
        End Get
        Set(ByVal [Value] As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReplacementReportIDColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "ReportID".
    '''</summary>
    Public Property ReportID As System.Nullable(Of System.Guid)
        Get
            ' Exposed as Nullable, yet the column forbids DB null and is the table's primary
            ' key, so every stored row needs a value.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set(ByVal [Value] As System.Nullable(Of System.Guid))
            ' Changing ReportID to a value another row already holds breaks the unique
            ' constraint.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "ReportName".
    '''</summary>
    Public Property ReportName As String
        Get
            ' The column limits ReportName to 100 characters.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(ByVal [Value] As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "SQLReportPath".
    '''</summary>
    Public Property SQLReportPath As String
        Get
            ' The column limits SQLReportPath to 255 characters.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportPathColumn))
        End Get
        Set(ByVal [Value] As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportPathColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "SQLReportServer".
    '''</summary>
    Public Property SQLReportServer As String
        Get
            ' The column limits SQLReportServer to 255 characters.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportServerColumn))
        End Get
        Set(ByVal [Value] As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportServerColumn, [Value])

        End Set
    End Property
    '''<summary>
    '''This property represents the DataColumn row item "WidgetTypeID".
    '''</summary>
    Public Property WidgetTypeID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.WidgetTypeIDColumn))
        End Get
        Set(ByVal [Value] As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WidgetTypeIDColumn, [Value])

        End Set
    End Property

#End Region

End Class
