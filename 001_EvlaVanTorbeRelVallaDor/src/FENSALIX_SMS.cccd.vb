' Maps the SMS table to a typed row and supplies an adapter that works on those messages in bulk.
' FENSALIX_SMSRow reaches every column through the table's column properties, so all properties
' share one read path and one write path. The adapter has three routes. DeletePendingSMSMessages
' removes rows by PendingID through a view filter. SetSMSStatusPending releases a PendingID batch
' with one SQL UPDATE inside a transaction scope. The Delete override removes linked message data
' before handing the SMS rows to the base adapter. Changes made by the SQL UPDATE do not reach
' rows already loaded into memory.
Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row over the SMS table. Getters pass the stored item through FENSALIXDataTypeConverter
''' into the declared type, and setters write through FENSALIXDataSetLibrary.SetRowItemData, so
''' reads and writes share that conversion.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SMSRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SMSDataTable)

    ''' <summary>
    ''' Rows come from a DataRowBuilder supplied by the owning table, so callers obtain rows through
    ''' the table rather than with New; Protected Friend keeps this constructor out of reach outside
    ''' the assembly except for subclasses.
    ''' </summary>
    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property CreatedBy() As String
        Get
            ' Table is typed by the base class's generic argument, so its column properties
            ' resolve directly under Option Strict without a cast.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Declared nullable so an unset date has a representation; whether a stored null becomes
    ''' Nothing is decided by FENSALIXDataTypeConverter.
    ''' </summary>
    Public Property CreatedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataSourceLinkID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceLinkIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceLinkIDColumn, value)
        End Set
    End Property

    Public Property Delivered() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DeliveredColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DeliveredColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SetSMSStatusPending writes this column directly in SQL, so a row loaded before that call
    ''' keeps its old value until it is reloaded.
    ''' </summary>
    Public Property DeliveryReportRequired() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DeliveryReportRequiredColumn))
        End Get
        Set(value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DeliveryReportRequiredColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SetSMSStatusPending overwrites this with its DueDate argument and, when message expiry is
    ''' configured, derives Expires from it.
    ''' </summary>
    Public Property DueDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.DueDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DueDateColumn, value)
        End Set
    End Property

    Public Property [ErrorMessage]() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorMessageColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SetSMSStatusPending writes Expires only when FENSALIXFeatures.MessageExpiryDays has a value.
    ''' Otherwise the stored value stays as it was.
    ''' </summary>
    Public Property Expires() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.ExpiresColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpiresColumn, value)
        End Set
    End Property

    Public Property Message() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.MessageColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MessageColumn, value)
        End Set
    End Property

    Public Property MessageID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.MessageIDColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MessageIDColumn, value)
        End Set
    End Property

    Public Property MobileNo() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.MobileNoColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MobileNoColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Groups messages held back together: DeletePendingSMSMessages filters on it, and
    ''' SetSMSStatusPending both matches on it and sets it to Null in the same UPDATE, so a batch
    ''' can be released only once.
    ''' </summary>
    Public Property PendingID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.PendingIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PendingIDColumn, value)
        End Set
    End Property

    Public Property QueuedTaskID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.QueuedTaskIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskIDColumn, value)
        End Set
    End Property

    Public Property ReportID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property

    Public Property ReportName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
        End Set
    End Property

    Public Property Response() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ResponseColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ResponseColumn, value)
        End Set
    End Property

    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property

    Public Property SendErrorToEmailOnError() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SendErrorToEmailOnErrorColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SendErrorToEmailOnErrorColumn, value)
        End Set
    End Property

    Public Property SentDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.SentDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SentDateColumn, value)
        End Set
    End Property

    Public Property SMSCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.SMSCountColumn))
        End Get
        Set(value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSCountColumn, value)
        End Set
    End Property

    Public Property SMSID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.SMSIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from SMSStatusID; SetSMSStatusPending changes only SMSStatusID and leaves this
    ''' text as stored.
    ''' </summary>
    Public Property SMSStatus() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SMSStatusColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSStatusColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The stored integer is converted to SMSMessageStatus, so the literal 0 written by
    ''' SetSMSStatusPending arrives here as that enumeration's value 0.
    ''' </summary>
    Public Property SMSStatusID() As System.Nullable(Of SMSMessageStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of SMSMessageStatus))(GetItemData(Table.SMSStatusIDColumn))
        End Get
        Set(value As System.Nullable(Of SMSMessageStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSStatusIDColumn, value)
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TableNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TableNameColumn, value)
        End Set
    End Property

End Class

''' <summary>
''' Adds SMS-specific batch operations and a cascading Delete to the shared table adapter.
''' </summary>
Public Class FENSALIX_SMSDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' Removes the SMS rows whose PendingID equals the given Guid. SMSTable is created empty and
    ''' never loaded; it only gives the view its schema, so the rows to remove are described by the
    ''' filter in dv rather than by rows in memory.
    ''' </summary>
    Public Sub DeletePendingSMSMessages(PendingID As System.Guid)
        Dim SMSTable As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SMSTable)
        dv.Filters.AddRow(LogicAndOr.[And],
            SMSTable.PendingIDColumn,
            FilterOperator.OperatorNone,
            PendingID,
            False
            )
        Delete(SMSTable, dv)
    End Sub

    ''' <summary>
    ''' Releases a batch held under PendingID. One UPDATE sets the status ID to 0, stores DueDate
    ''' and DeliveryReportRequired, and clears PendingID on every matching row. When
    ''' FENSALIXFeatures.MessageExpiryDays has a value, Expires becomes DueDate plus that many days.
    ''' For example, a DueDate at 09:00 with MessageExpiryDays of 7 gives an Expires seven days
    ''' later at 09:00. An unknown or already released PendingID matches no rows, and the call then
    ''' changes nothing.
    ''' </summary>
    Public Sub SetSMSStatusPending(PendingID As System.Guid, DueDate As Date, DeliveryReportRequired As Boolean)
        Dim cmd As FENSALIXDataCommandParameters
        ' The two statements differ only in the Expires assignment and its @Expires parameter, so
        ' any change to the SET list or the WHERE clause has to be made in both branches.
        If FENSALIXFeatures.MessageExpiryDays.HasValue Then
            Dim newExpiryDate = DueDate.AddDays(FENSALIXFeatures.MessageExpiryDays.Value)
            ' The WHERE clause is evaluated against each row's values before the SET applies, so
            ' clearing PendingID in the same statement still updates every row that matched.
            cmd = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_SMS SET DeliveryReportRequired=@DeliveryReportRequired, SMSStatusID = 0, DueDate=@DueDate, PendingID=Null, Expires=@Expires WHERE PendingID = @PendingID", CommandType.Text, "_FENSALIX_SMS", Me.UserProps)
            cmd.AddParameter("@DueDate", DueDate)
            cmd.AddParameter("@PendingID", PendingID)
            cmd.AddParameter("@DeliveryReportRequired", DeliveryReportRequired)
            cmd.AddParameter("@Expires", newExpiryDate)

        Else
            cmd = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_SMS SET DeliveryReportRequired=@DeliveryReportRequired, SMSStatusID = 0, DueDate=@DueDate, PendingID=Null WHERE PendingID = @PendingID", CommandType.Text, "_FENSALIX_SMS", Me.UserProps)
            cmd.AddParameter("@DueDate", DueDate)
            cmd.AddParameter("@PendingID", PendingID)
            cmd.AddParameter("@DeliveryReportRequired", DeliveryReportRequired)

        End If

        ' Data is never loaded; it exists only so its DataSourceDefinitionRow can locate the
        ' database connection on which the transaction scope is opened.
        Dim Data As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Using Scope As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Data.DataSourceDefinitionRow, True))
            DataCommandLibrary.CommandExecute(cmd)
            ' Complete is reached only when CommandExecute returns normally; an exception leaves
            ' the Using block with the scope not completed.
            Scope.Complete()
        End Using

    End Sub

    ''' <summary>
    ''' Deletes the linked message data first, then the SMS rows. The message data filter is built
    ''' from the caller's SMS filter through the _FENSALIX_SMS_MessageID link, so it has to run
    ''' while the SMS rows it follows still exist. With the two calls reversed, it would have no SMS
    ''' rows left to match.
    ''' </summary>
    Public Overrides Sub Delete(ByVal data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)
        ' Delete all the SMS_MessageData

        ' Setup a view of all the _FENSALIX_SMS_MessageData table
        Dim TempTable As FENSALIX_MessageDataDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TempTable)
        Dim link = TempTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_SMS_MessageID")
        ' The filter row ties TempTable to the main view row of the caller's filter through the
        ' link's ID, so only message data belonging to the selected SMS rows is targeted.
        dv.Filters.AddRow(link.DataSourceLinkID.GetValueOrDefault, filter.GetMainDataViewRow.DataViewID.Value, filter)

        ' Deletion goes through the message data table's own adapter, so that adapter's Delete
        ' logic applies to these rows.
        TempTable.TableAdapter.Delete(TempTable, dv)
        ' IncludeChildData is passed on unchanged; it has no bearing on the message data deletion
        ' above, which runs on every call.
        MyBase.Delete(data, filter, IncludeChildData)
    End Sub

    ''' <summary>
    ''' Forwards unchanged to the base Save; saving SMS rows has no handling of its own here.
    ''' </summary>
    Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As System.Data.DataRow)
        MyBase.Save(data, rows)
    End Sub

End Class
