''' <summary>
''' Typed row over the queued-script-history table. Every property reads its own column through
''' GetItemData and converts the raw value to the declared type with
''' FENSALIXDataTypeConverter.Convert. Every setter writes back through
''' FENSALIXDataSetLibrary.SetRowItemData. The column objects come from Table, the strongly typed
''' FENSALIX_Task_QueuedScriptHistoryDataTable supplied by the generic base class, so each accessor
''' depends on that table defining the matching column. Value-type columns are exposed as Nullable
''' so a row can carry no value for them, and two columns map straight onto the TaskScriptType and
''' TaskStatus enums. DebuggerStepThrough makes the debugger step over these accessors instead of
''' into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Task_QueuedScriptHistoryRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_QueuedScriptHistoryDataTable)
    ''' <summary>
    ''' The constructor is Protected Friend and takes a DataRowBuilder, the pattern DataTable uses
    ''' when it creates its own rows. Rows are therefore expected to come from the owning table
    ''' rather than from outside code, and the builder is passed to the base unchanged.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub
    ''' <summary>
    ''' Reads and writes use the same pair of helpers for every column, so any change in how values
    ''' are converted or stored belongs in those helpers, not in the individual properties.
    ''' </summary>
    Public Property ConfiguredTaskID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.ConfiguredTaskIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ConfiguredTaskIDColumn, Value)
        End Set
    End Property
    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, Value)
        End Set
    End Property
    Public Property DataSourceLinkID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.DataSourceLinkIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceLinkIDColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' Duration is held as a Decimal and no unit is fixed by this row. Code that writes it and code
    ''' that reads it have to agree on that unit.
    ''' </summary>
    Public Property Duration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Table.DurationColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DurationColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' StartDate, EndDate and QueuedDate are independent columns. Nothing in this row checks that
    ''' EndDate follows StartDate or recomputes Duration from them.
    ''' </summary>
    Public Property EndDate() As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.EndDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EndDateColumn, Value)
        End Set
    End Property
    Public Property ErrorText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ErrorTextColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorTextColumn, Value)
        End Set
    End Property
    Public Property InfoText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.InfoTextColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.InfoTextColumn, Value)
        End Set
    End Property
    Public Property QueuedDate() As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.QueuedDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedDateColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' QueuedScriptHistoryID, QueuedTaskHistoryID and QueuedTaskID are Nullable Guids, so a new row
    ''' can exist before any of these IDs is assigned.
    ''' </summary>
    Public Property QueuedScriptHistoryID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.QueuedScriptHistoryIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedScriptHistoryIDColumn, Value)
        End Set
    End Property
    Public Property QueuedTaskHistoryID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.QueuedTaskHistoryIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskHistoryIDColumn, Value)
        End Set
    End Property
    Public Property QueuedTaskID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.QueuedTaskIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskIDColumn, Value)
        End Set
    End Property
    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' The key is held as a String, so a key of any type has to be turned into text before it is
    ''' stored. The queued-task table does this with Convert(Of String).
    ''' </summary>
    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Script holds the script text as a plain String, and no length limit is applied here.
    ''' ScriptName and ScriptDefinitionID are separate columns and are not derived from this text.
    ''' </summary>
    Public Property Script() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ScriptColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptColumn, Value)
        End Set
    End Property
    Public Property ScriptDefinitionID() As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.ScriptDefinitionIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptDefinitionIDColumn, Value)
        End Set
    End Property
    Public Property ScriptName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ScriptNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptNameColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' ScriptType (text) and ScriptTypeID (enum) are separate columns. Setting one does not update
    ''' the other, so both have to be set to keep them consistent.
    ''' </summary>
    Public Property ScriptType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ScriptTypeColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptTypeColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' The stored value is converted to TaskScriptType on read, and the enum value is written as
    ''' given on set. HasValue tells whether the converter produced a value at all.
    ''' </summary>
    Public Property ScriptTypeID() As System.Nullable(Of TaskScriptType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TaskScriptType))(Me.GetItemData(Table.ScriptTypeIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of TaskScriptType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptTypeIDColumn, Value)
        End Set
    End Property
    Public Property StartDate() As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.StartDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StartDateColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' Status and StatusID are likewise separate columns, and this text is not derived from the
    ''' TaskStatus value.
    ''' </summary>
    Public Property Status() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.StatusColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' StatusID gives the status as the TaskStatus enum, wrapped in Nullable so that a row without
    ''' a recorded status can be told apart.
    ''' </summary>
    Public Property StatusID() As System.Nullable(Of TaskStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TaskStatus))(Me.GetItemData(Table.StatusIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of TaskStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusIDColumn, Value)
        End Set
    End Property
End Class
