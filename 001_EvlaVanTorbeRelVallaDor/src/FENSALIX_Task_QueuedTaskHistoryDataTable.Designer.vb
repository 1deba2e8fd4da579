Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class FENSALIX_Task_QueuedTaskHistoryDataTableAdapter
    Inherits FENSALIXDataTableAdapter


End Class


#Region "Base typed class - warning! changes made here will be overwritten when any changes are made to attributes of this data table - make custom changes in the derived class"

#Region "Row definition"

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Task_QueuedTaskHistoryRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_QueuedTaskHistoryDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property ConfiguredTaskID As System.Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.ConfiguredTaskIDColumn))
        End Get
        Set(ByVal Value As System.Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ConfiguredTaskIDColumn, Value)
        End Set
    End Property


    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property Duration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(GetItemData(Table.DurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DurationColumn, value)
        End Set
    End Property


    Public Property EndedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.EndedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EndedDateColumn, value)
        End Set
    End Property


    Public Property ErrorMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ErrorMessageColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, value)
        End Set
    End Property

    Public Property QueuedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.QueuedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedDateColumn, value)
        End Set
    End Property


    Public Property QueuedTaskHistoryID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.QueuedTaskHistoryIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskHistoryIDColumn, value)
        End Set
    End Property

    

    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property


    Public Property StartedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.StartedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StartedDateColumn, value)
        End Set
    End Property


    Public Property Status() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.StatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusColumn, value)
        End Set
    End Property


    Public Property StatusID() As System.Nullable(Of TaskStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TaskStatus))(GetItemData(Table.StatusIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of TaskStatus))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusIDColumn, value)
        End Set
    End Property


    Public Property StatusSummaryText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.StatusSummaryTextColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusSummaryTextColumn, value)
        End Set
    End Property

    Public Property TraceMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.TraceMessageColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TraceMessageColumn, value)
        End Set
    End Property

    Public Property TriggerType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.TriggerTypeColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerTypeColumn, value)
        End Set
    End Property


    Public Property TriggerTypeID() As System.Nullable(Of TaskTriggerType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TaskTriggerType))(GetItemData(Table.TriggerTypeIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of TaskTriggerType))
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerTypeIDColumn, value)
        End Set
    End Property

    
    Public Property WarningMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.WarningMessageColumn))
        End Get
        Set(ByVal value As String)
              FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WarningMessageColumn, value)
        End Set
    End Property


End Class

#End Region
#End Region
