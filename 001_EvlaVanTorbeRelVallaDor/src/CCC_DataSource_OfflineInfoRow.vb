''' <summary>
''' Typed row over the offline-info table that exposes each column as a typed, mostly nullable
''' property. Each getter reads the raw item with GetItemData and converts it with
''' CCCDataTypeConverter to the property's type. Each setter writes through
''' CCCDataSetLibrary.SetRowItemData, so all column access on this row goes through those two
''' helpers. Rows with SnapshotID 0 are the general status of a data source, while other IDs hold
''' the status of one snapshot.
''' </summary>
<DebuggerStepThrough()>
Public Class CCC_DataSource_OfflineInfoRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_DataSource_OfflineInfoDataTable)


    ''' <summary>
    ''' Protected Friend, so rows come from the table's row builder rather than from outside code.
    ''' </summary>
    Protected Friend Sub New(rb As DataRowBuilder)
        MyBase.New(rb)

    End Sub

    ''' <summary>
    ''' UpdateInfo writes this only on per-snapshot rows, copied from the data source's daily
    ''' setting; BuildSelectCommand_OldVersion returns it as the constant 0.
    ''' </summary>
    Public Property DailySnapshot As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.DailySnapshotColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DailySnapshotColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Neither UpdateInfo's SQL nor BuildSelectCommand_OldVersion's select list includes this
    ''' column.
    ''' </summary>
    Public Property DataSourceCaption As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceCaptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Key shared by UpdateInfo, RemoveInfo and the adapter's select; one data source can own a
    ''' general row and several per-snapshot rows.
    ''' </summary>
    Public Property DataSourceID As System.Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(value As System.Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Not written by UpdateInfo and not in the adapter's select list.
    ''' </summary>
    Public Property DataSourceSnapshotDescription As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceSnapshotDescriptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceSnapshotDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Held in seconds; UpdateInfo passes TimeSpan.TotalSeconds, so 90 seconds is stored as 90.
    ''' </summary>
    Public Property Duration As System.Nullable(Of Decimal)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.DurationColumn))
        End Get
        Set(value As System.Nullable(Of Decimal))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DurationColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Not among the columns UpdateInfo writes or the adapter's select reads.
    ''' </summary>
    Public Property IsManualSnapshot As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsManualSnapshotColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsManualSnapshotColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UpdateInfo sets this to CCCDateTimeLibrary.Now at the moment of the call, on both the
    ''' general and the per-snapshot row.
    ''' </summary>
    Public Property LastSnapshotTime As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastSnapshotTimeColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastSnapshotTimeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Neither UpdateInfo nor the adapter's select covers this column.
    ''' </summary>
    Public Property ManualSnapshotDescription As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ManualSnapshotDescriptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ManualSnapshotDescriptionColumn, value)
        End Set
    End Property

    Public Property ManualSnapshotName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ManualSnapshotNameColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ManualSnapshotNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UpdateInfo sets this True only on a per-snapshot row written on day 1 of a month while the
    ''' data source's monthly setting is on.
    ''' </summary>
    Public Property MonthlySnapshot As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.MonthlySnapshotColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.MonthlySnapshotColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Not written by UpdateInfo and not in the adapter's select list.
    ''' </summary>
    Public Property SnapshotCreatedBy As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotCreatedByColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotCreatedByColumn, value)
        End Set
    End Property

    Public Property SnapshotCreatedDate As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.SnapshotCreatedDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotCreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Not written by UpdateInfo; it is separate from LastSnapshotTime, which UpdateInfo does
    ''' write.
    ''' </summary>
    Public Property SnapshotDate As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.SnapshotDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotDateColumn, value)
        End Set
    End Property

    Public Property SnapshotDescription As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotDescriptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' 0 marks the general row of a data source; UpdateInfo writes a nonzero value only when a
    ''' snapshot ID is passed, and the adapter's select always returns 0.
    ''' </summary>
    Public Property SnapshotID As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SnapshotIDColumn))
        End Get
        Set(value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotIDColumn, value)
        End Set
    End Property

    Public Property SnapshotLastModifiedBy As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotLastModifiedByColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotLastModifiedByColumn, value)
        End Set
    End Property

    Public Property SnapshotLastModifiedDate As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.SnapshotLastModifiedDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotLastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Megabytes, as passed in UpdateInfo's SizeInMB argument.
    ''' </summary>
    Public Property SnapshotSize As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SnapshotSizeColumn))
        End Get
        Set(value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotSizeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Not part of UpdateInfo's SQL or the adapter's select.
    ''' </summary>
    Public Property SnapshotStatus As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SnapshotStatusColumn))
        End Get
        Set(value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotStatusColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' When written by UpdateInfo, messages longer than 1000 characters are cut to 998, ending in
    ''' "...".
    ''' </summary>
    Public Property StatusMessage As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.StatusMessageColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.StatusMessageColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Copied from UpdateInfo's WasSnapshotCompleted argument into both the general and the
    ''' per-snapshot row.
    ''' </summary>
    Public Property WasSnapshotCompleted As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.WasSnapshotCompletedColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.WasSnapshotCompletedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UpdateInfo sets this True only on a per-snapshot row written on a Monday while the data
    ''' source's weekly setting is on.
    ''' </summary>
    Public Property WeeklySnapshot As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.WeeklySnapshotColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.WeeklySnapshotColumn, value)
        End Set
    End Property

End Class
