''' <summary>
''' Defines a typed in-memory table of SMS records with 26 columns, a primary key on SMSID, and rows
''' created as CCC_SMSRow. The constructor calls InitClass. For each column, InitClass reuses an
''' existing column of that name or creates one with its type, length limit and identifying GUID,
''' then adds the key and calls InitVars. InitVars and most column properties keep the private
''' fields pointing at columns owned by this instance, looking them up again by name when a cached
''' one belongs elsewhere. FindBySMSID depends on the key set up in InitClass. DebuggerStepThrough
''' makes the debugger step over this class.
''' </summary>
<DebuggerStepThrough()> _
Public Class baseCCC_SMSDataTable
	Inherits FENSALIXTypedDataTableBase(Of CCC_SMSRow, CCC_SMSDataTableAdapter)

	''' <summary>
	''' Cached references to the 26 columns. InitClass fills them and InitVars refreshes them. Most
	''' column properties below look a field up again by name when it is Nothing or its Table is not
	''' this instance.
	''' </summary>
	Private columnCreatedBy As CCCDataColumn
	Private columnCreatedDate As CCCDataColumn
	Private columnDataSourceID As CCCDataColumn
	Private columnDataSourceLinkID As CCCDataColumn
	Private columnDelivered As CCCDataColumn
	Private columnDeliveryReportRequired As CCCDataColumn
	Private columnDueDate As CCCDataColumn
	Private columnErrorMessage As CCCDataColumn
	Private columnExpires As CCCDataColumn
	Private columnMessage As CCCDataColumn
	Private columnMessageID As CCCDataColumn
	Private columnMobileNo As CCCDataColumn
	Private columnPendingID As CCCDataColumn
	Private columnQueuedTaskID As CCCDataColumn
	Private columnReportID As CCCDataColumn
	Private columnReportName As CCCDataColumn
	Private columnResponse As CCCDataColumn
	Private columnRowDescription As CCCDataColumn
	Private columnRowPrimaryKeyValue As CCCDataColumn
	Private columnSendErrorToEmailOnError As CCCDataColumn
	Private columnSentDate As CCCDataColumn
	Private columnSMSCount As CCCDataColumn
	Private columnSMSID As CCCDataColumn
	Private columnSMSStatus As CCCDataColumn
	Private columnSMSStatusID As CCCDataColumn
	Private columnTableName As CCCDataColumn

	''' <summary>
	''' Only forwards to the base handler, so column-change behaviour is whatever the base class
	''' defines. Code added here must keep the base call to preserve that behaviour.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so instances can be created only inside this assembly. The base constructor runs
	''' before InitClass, so FindColumn and Columns act on an already constructed base table.
	''' </summary>
	Friend Sub New()
		MyBase.New("CCC_SMS")
		Me.InitClass()
	End Sub

	''' <summary>
	''' Fixed identifier for this table, overriding a base member. Each read parses a new Guid from
	''' the literal, but every result compares equal, so compare by value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			Return New Guid("67838d8f-6570-4a8b-b512-b3829ec4ebd7")
		End Get
	End Property


	''' <summary>
	''' Lazy resolver used by most column properties. If the cached field is Nothing, or its Table
	''' is not this instance, it looks the column up again through FindColumn with True and caches
	''' the result. A column removed from the table has Table = Nothing, so it is replaced on the
	''' next read.
	''' </summary>
	Public ReadOnly Property CreatedByColumn() As CCCDataColumn
		Get
			If columnCreatedBy Is Nothing OrElse Not columnCreatedBy.Table Is Me Then
				columnCreatedBy = Me.FindColumn("CreatedBy", True)
			End If
			Return columnCreatedBy
		End Get
	End Property

	Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
		Get
			If columnCreatedDate Is Nothing OrElse Not columnCreatedDate.Table Is Me Then
				columnCreatedDate = Me.FindColumn("CreatedDate", True)
			End If
			Return columnCreatedDate
		End Get
	End Property

	''' <summary>
	''' A per-row Guid column, separate from the table-level DataSourceID property above, which
	''' never changes.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
		Get
			If columnDataSourceID Is Nothing OrElse Not columnDataSourceID.Table Is Me Then
				columnDataSourceID = Me.FindColumn("DataSourceID", True)
			End If
			Return columnDataSourceID
		End Get
	End Property

	Public ReadOnly Property DataSourceLinkIDColumn() As CCCDataColumn
		Get
			If columnDataSourceLinkID Is Nothing OrElse Not columnDataSourceLinkID.Table Is Me Then
				columnDataSourceLinkID = Me.FindColumn("DataSourceLinkID", True)
			End If
			Return columnDataSourceLinkID
		End Get
	End Property

	''' <summary>
	''' Delivered and DeliveryReportRequired are Boolean columns resolved the same lazy way.
	''' </summary>
	Public ReadOnly Property DeliveredColumn() As CCCDataColumn
		Get
			If columnDelivered Is Nothing OrElse Not columnDelivered.Table Is Me Then
				columnDelivered = Me.FindColumn("Delivered", True)
			End If
			Return columnDelivered
		End Get
	End Property

	Public ReadOnly Property DeliveryReportRequiredColumn() As CCCDataColumn
		Get
			If columnDeliveryReportRequired Is Nothing OrElse Not columnDeliveryReportRequired.Table Is Me Then
				columnDeliveryReportRequired = Me.FindColumn("DeliveryReportRequired", True)
			End If
			Return columnDeliveryReportRequired
		End Get
	End Property

	Public ReadOnly Property DueDateColumn() As CCCDataColumn
		Get
			If columnDueDate Is Nothing OrElse Not columnDueDate.Table Is Me Then
				columnDueDate = Me.FindColumn("DueDate", True)
			End If
			Return columnDueDate
		End Get
	End Property

	Public ReadOnly Property ErrorMessageColumn() As CCCDataColumn
		Get
			If columnErrorMessage Is Nothing OrElse Not columnErrorMessage.Table Is Me Then
				columnErrorMessage = Me.FindColumn("ErrorMessage", True)
			End If
			Return columnErrorMessage
		End Get
	End Property

	Public ReadOnly Property ExpiresColumn() As CCCDataColumn
		Get
			If columnExpires Is Nothing OrElse Not columnExpires.Table Is Me Then
				columnExpires = Me.FindColumn("Expires", True)
			End If
			Return columnExpires
		End Get
	End Property

	''' <summary>
	''' Unlike CreatedByColumn, this returns the cached field without looking it up again, so its
	''' result depends on InitClass or InitVars having bound the field for this instance. MobileNo,
	''' ReportName, SentDate, SMSID, SMSStatus and SMSStatusID behave the same way.
	''' </summary>
	Public ReadOnly Property MessageColumn() As CCCDataColumn
		Get
			Return columnMessage
		End Get
	End Property

	''' <summary>
	''' MessageID is a string column of up to 255 characters, not a Guid like PendingID,
	''' QueuedTaskID or ReportID.
	''' </summary>
	Public ReadOnly Property MessageIDColumn() As CCCDataColumn
		Get
			If columnMessageID Is Nothing OrElse Not columnMessageID.Table Is Me Then
				columnMessageID = Me.FindColumn("MessageID", True)
			End If
			Return columnMessageID
		End Get
	End Property

	Public ReadOnly Property MobileNoColumn() As CCCDataColumn
		Get
			Return columnMobileNo
		End Get
	End Property

	''' <summary>
	''' PendingID, QueuedTaskID and ReportID are Guid columns resolved lazily, none of them
	''' required.
	''' </summary>
	Public ReadOnly Property PendingIDColumn() As CCCDataColumn
		Get
			If columnPendingID Is Nothing OrElse Not columnPendingID.Table Is Me Then
				columnPendingID = Me.FindColumn("PendingID", True)
			End If
			Return columnPendingID
		End Get
	End Property

	Public ReadOnly Property QueuedTaskIDColumn() As CCCDataColumn
		Get
			If columnQueuedTaskID Is Nothing OrElse Not columnQueuedTaskID.Table Is Me Then
				columnQueuedTaskID = Me.FindColumn("QueuedTaskID", True)
			End If
			Return columnQueuedTaskID
		End Get
	End Property

	Public ReadOnly Property ReportIDColumn() As CCCDataColumn
		Get
			If columnReportID Is Nothing OrElse Not columnReportID.Table Is Me Then
				columnReportID = Me.FindColumn("ReportID", True)
			End If
			Return columnReportID
		End Get
	End Property

	Public ReadOnly Property ReportNameColumn() As CCCDataColumn
		Get
			Return columnReportName
		End Get
	End Property

	Public ReadOnly Property ResponseColumn() As CCCDataColumn
		Get
			If columnResponse Is Nothing OrElse Not columnResponse.Table Is Me Then
				columnResponse = Me.FindColumn("Response", True)
			End If
			Return columnResponse
		End Get
	End Property

	Public ReadOnly Property RowDescriptionColumn() As CCCDataColumn
		Get
			If columnRowDescription Is Nothing OrElse Not columnRowDescription.Table Is Me Then
				columnRowDescription = Me.FindColumn("RowDescription", True)
			End If
			Return columnRowDescription
		End Get
	End Property

	Public ReadOnly Property RowPrimaryKeyValueColumn() As CCCDataColumn
		Get
			If columnRowPrimaryKeyValue Is Nothing OrElse Not columnRowPrimaryKeyValue.Table Is Me Then
				columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", True)
			End If
			Return columnRowPrimaryKeyValue
		End Get
	End Property

	Public ReadOnly Property SendErrorToEmailOnErrorColumn() As CCCDataColumn
		Get
			If columnSendErrorToEmailOnError Is Nothing OrElse Not columnSendErrorToEmailOnError.Table Is Me Then
				columnSendErrorToEmailOnError = Me.FindColumn("SendErrorToEmailOnError", True)
			End If
			Return columnSendErrorToEmailOnError
		End Get
	End Property

	Public ReadOnly Property SentDateColumn() As CCCDataColumn
		Get
			Return columnSentDate
		End Get
	End Property

	''' <summary>
	''' SMSCount is an Integer column, resolved lazily.
	''' </summary>
	Public ReadOnly Property SMSCountColumn() As CCCDataColumn
		Get
			If columnSMSCount Is Nothing OrElse Not columnSMSCount.Table Is Me Then
				columnSMSCount = Me.FindColumn("SMSCount", True)
			End If
			Return columnSMSCount
		End Get
	End Property

	''' <summary>
	''' Returns the key column that PK_CCC_SMS and FindBySMSID rely on. It is not looked up again if
	''' the field is stale.
	''' </summary>
	Public ReadOnly Property SMSIDColumn() As CCCDataColumn
		Get
			Return columnSMSID
		End Get
	End Property

	Public ReadOnly Property SMSStatusColumn() As CCCDataColumn
		Get
			Return columnSMSStatus
		End Get
	End Property

	Public ReadOnly Property SMSStatusIDColumn() As CCCDataColumn
		Get
			Return columnSMSStatusID
		End Get
	End Property

	''' <summary>
	''' TableName holds strings of up to 128 characters, the second largest limit after
	''' ErrorMessage.
	''' </summary>
	Public ReadOnly Property TableNameColumn() As CCCDataColumn
		Get
			If columnTableName Is Nothing OrElse Not columnTableName.Table Is Me Then
				columnTableName = Me.FindColumn("TableName", True)
			End If
			Return columnTableName
		End Get
	End Property

	''' <summary>
	''' Rebinds each cached field to the column of the same name in Columns and stamps it with its
	''' DataSourceColumnID, ColumnType and DBIsRequired. When InitClass calls it, all fields already
	''' belong to this table, so the guarded block is skipped. It only does work when
	''' columnCreatedBy points at a column of another table or at a removed column. MaxLength and
	''' AllowDBNull are not set here, so found columns keep their own values.
	''' </summary>
	Public Overrides Sub InitVars()
		' columnCreatedBy is the sentinel for all 26 fields: if it belongs to this table, none of
		' the others are looked up again either. It must not be Nothing here, because .Table is
		' read before any null check.
		If Not columnCreatedBy.Table Is Me Then
			' The Columns indexer returns Nothing for a missing name, and CType keeps Nothing, so
			' each block updates a column only if present. An absent column leaves its field
			' Nothing.
			columnCreatedBy = CType(Me.Columns("CreatedBy"), CCCDataColumn)
			If Not columnCreatedBy Is Nothing Then
				' These GUIDs match the ones passed to the CCCDataColumn constructor in InitClass.
				' Changing one in only one place gives a column a different identifier depending
				' on which path set it.
				columnCreatedBy.DataSourceColumnID = New Guid("a4a08518-79f5-4cd8-bcb4-e63e4883fed5")
				columnCreatedBy.ColumnType = ColumnType.DBColumn
				columnCreatedBy.DBIsRequired = False
			End If
			columnCreatedDate = CType(Me.Columns("CreatedDate"), CCCDataColumn)
			If Not columnCreatedDate Is Nothing Then
				columnCreatedDate.DataSourceColumnID = New Guid("ffbaaaa4-38eb-443f-b67c-5748e65d3f1e")
				columnCreatedDate.ColumnType = ColumnType.DBColumn
				columnCreatedDate.DBIsRequired = False
			End If
			columnDataSourceID = CType(Me.Columns("DataSourceID"), CCCDataColumn)
			If Not columnDataSourceID Is Nothing Then
				columnDataSourceID.DataSourceColumnID = New Guid("fdd574aa-e534-4da5-9bea-939db01ecc9f")
				columnDataSourceID.ColumnType = ColumnType.DBColumn
				columnDataSourceID.DBIsRequired = False
			End If
			columnDataSourceLinkID = CType(Me.Columns("DataSourceLinkID"), CCCDataColumn)
			If Not columnDataSourceLinkID Is Nothing Then
				columnDataSourceLinkID.DataSourceColumnID = New Guid("8a49f4cb-6b69-49c7-8355-a85cfd9ab09b")
				columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
				columnDataSourceLinkID.DBIsRequired = False
			End If
			columnDelivered = CType(Me.Columns("Delivered"), CCCDataColumn)
			If Not columnDelivered Is Nothing Then
				columnDelivered.DataSourceColumnID = New Guid("52d36692-7f56-40a7-905d-c44ea47195fa")
				columnDelivered.ColumnType = ColumnType.DBColumn
				columnDelivered.DBIsRequired = False
			End If
			columnDeliveryReportRequired = CType(Me.Columns("DeliveryReportRequired"), CCCDataColumn)
			If Not columnDeliveryReportRequired Is Nothing Then
				columnDeliveryReportRequired.DataSourceColumnID = New Guid("1c967832-2661-4011-a4c3-f5ce68ac6776")
				columnDeliveryReportRequired.ColumnType = ColumnType.DBColumn
				columnDeliveryReportRequired.DBIsRequired = False
			End If
			columnDueDate = CType(Me.Columns("DueDate"), CCCDataColumn)
			If Not columnDueDate Is Nothing Then
				columnDueDate.DataSourceColumnID = New Guid("f8cce2a0-4e2b-4cc9-82cb-046fcc9e6c96")
				columnDueDate.ColumnType = ColumnType.DBColumn
				columnDueDate.DBIsRequired = False
			End If
			columnErrorMessage = CType(Me.Columns("ErrorMessage"), CCCDataColumn)
			If Not columnErrorMessage Is Nothing Then
				columnErrorMessage.DataSourceColumnID = New Guid("1dd03102-16fb-42c7-a652-7153b7ef1dc8")
				columnErrorMessage.ColumnType = ColumnType.DBColumn
				columnErrorMessage.DBIsRequired = False
			End If
			columnExpires = CType(Me.Columns("Expires"), CCCDataColumn)
			If Not columnExpires Is Nothing Then
				columnExpires.DataSourceColumnID = New Guid("78c64b5c-c40c-4eb4-9265-8a2eddab631f")
				columnExpires.ColumnType = ColumnType.DBColumn
				columnExpires.DBIsRequired = False
			End If
			' Message is one of four columns marked DBIsRequired = True, with MobileNo, SMSID and
			' SMSStatusID. The other 22 are False, and these flags must match the ones InitClass
			' uses.
			columnMessage = CType(Me.Columns("Message"), CCCDataColumn)
			If Not columnMessage Is Nothing Then
				columnMessage.DataSourceColumnID = New Guid("80a0f75f-6d1e-4380-9ae9-3b4b0d69de87")
				columnMessage.ColumnType = ColumnType.DBColumn
				columnMessage.DBIsRequired = True
			End If
			columnMessageID = CType(Me.Columns("MessageID"), CCCDataColumn)
			If Not columnMessageID Is Nothing Then
				columnMessageID.DataSourceColumnID = New Guid("9529f0f7-8052-46a9-8ed5-b68f280eb157")
				columnMessageID.ColumnType = ColumnType.DBColumn
				columnMessageID.DBIsRequired = False
			End If
			columnMobileNo = CType(Me.Columns("MobileNo"), CCCDataColumn)
			If Not columnMobileNo Is Nothing Then
				columnMobileNo.DataSourceColumnID = New Guid("fc8c9c4b-8350-4400-a39c-24f02bda2759")
				columnMobileNo.ColumnType = ColumnType.DBColumn
				columnMobileNo.DBIsRequired = True
			End If
			columnPendingID = CType(Me.Columns("PendingID"), CCCDataColumn)
			If Not columnPendingID Is Nothing Then
				columnPendingID.DataSourceColumnID = New Guid("34147675-3c6a-4808-913d-d7a94af11e4d")
				columnPendingID.ColumnType = ColumnType.DBColumn
				columnPendingID.DBIsRequired = False
			End If
			columnQueuedTaskID = CType(Me.Columns("QueuedTaskID"), CCCDataColumn)
			If Not columnQueuedTaskID Is Nothing Then
				columnQueuedTaskID.DataSourceColumnID = New Guid("61c87652-9259-42e5-9155-56a6017c640b")
				columnQueuedTaskID.ColumnType = ColumnType.DBColumn
				columnQueuedTaskID.DBIsRequired = False
			End If
			columnReportID = CType(Me.Columns("ReportID"), CCCDataColumn)
			If Not columnReportID Is Nothing Then
				columnReportID.DataSourceColumnID = New Guid("a56d19e5-aa7e-4b35-a7d1-a3c73af6e2ee")
				columnReportID.ColumnType = ColumnType.DBColumn
				columnReportID.DBIsRequired = False
			End If
			columnReportName = CType(Me.Columns("ReportName"), CCCDataColumn)
			If Not columnReportName Is Nothing Then
				columnReportName.DataSourceColumnID = New Guid("d54d82bb-f5c3-4b8c-9f87-bcb0b6a61d1a")
				columnReportName.ColumnType = ColumnType.DBColumn
				columnReportName.DBIsRequired = False
			End If
			columnResponse = CType(Me.Columns("Response"), CCCDataColumn)
			If Not columnResponse Is Nothing Then
				columnResponse.DataSourceColumnID = New Guid("608e32aa-df08-4c7d-8997-069fe0f5fdf8")
				columnResponse.ColumnType = ColumnType.DBColumn
				columnResponse.DBIsRequired = False
			End If
			columnRowDescription = CType(Me.Columns("RowDescription"), CCCDataColumn)
			If Not columnRowDescription Is Nothing Then
				columnRowDescription.DataSourceColumnID = New Guid("08d03472-6536-4476-b44d-7f5aeb28636a")
				columnRowDescription.ColumnType = ColumnType.DBColumn
				columnRowDescription.DBIsRequired = False
			End If
			columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), CCCDataColumn)
			If Not columnRowPrimaryKeyValue Is Nothing Then
				columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("8b5379e6-636c-4efd-a368-a57dd3d9e529")
				columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
				columnRowPrimaryKeyValue.DBIsRequired = False
			End If
			columnSendErrorToEmailOnError = CType(Me.Columns("SendErrorToEmailOnError"), CCCDataColumn)
			If Not columnSendErrorToEmailOnError Is Nothing Then
				columnSendErrorToEmailOnError.DataSourceColumnID = New Guid("20b6ecf6-1f81-4bc5-a063-b46f8e35a62c")
				columnSendErrorToEmailOnError.ColumnType = ColumnType.DBColumn
				columnSendErrorToEmailOnError.DBIsRequired = False
			End If
			columnSentDate = CType(Me.Columns("SentDate"), CCCDataColumn)
			If Not columnSentDate Is Nothing Then
				columnSentDate.DataSourceColumnID = New Guid("ce6e8d06-ca23-43db-b976-eecd373591c2")
				columnSentDate.ColumnType = ColumnType.DBColumn
				columnSentDate.DBIsRequired = False
			End If
			columnSMSCount = CType(Me.Columns("SMSCount"), CCCDataColumn)
			If Not columnSMSCount Is Nothing Then
				columnSMSCount.DataSourceColumnID = New Guid("6bf072ae-8d37-487b-a1a9-330a61f68525")
				columnSMSCount.ColumnType = ColumnType.DBColumn
				columnSMSCount.DBIsRequired = False
			End If
			' SMSID's AllowDBNull is not reapplied here, so a column found by name keeps its own
			' nullability.
			columnSMSID = CType(Me.Columns("SMSID"), CCCDataColumn)
			If Not columnSMSID Is Nothing Then
				columnSMSID.DataSourceColumnID = New Guid("bef0fc30-e7f4-4475-a1e7-11d602f7bc04")
				columnSMSID.ColumnType = ColumnType.DBColumn
				columnSMSID.DBIsRequired = True
			End If
			columnSMSStatus = CType(Me.Columns("SMSStatus"), CCCDataColumn)
			If Not columnSMSStatus Is Nothing Then
				columnSMSStatus.DataSourceColumnID = New Guid("cd048fb3-d545-41ba-bc76-4cfc55034147")
				columnSMSStatus.ColumnType = ColumnType.DBColumn
				columnSMSStatus.DBIsRequired = False
			End If
			columnSMSStatusID = CType(Me.Columns("SMSStatusID"), CCCDataColumn)
			If Not columnSMSStatusID Is Nothing Then
				columnSMSStatusID.DataSourceColumnID = New Guid("3f0e68a0-120d-49e7-a568-4dce16cf6dd8")
				columnSMSStatusID.ColumnType = ColumnType.DBColumn
				columnSMSStatusID.DBIsRequired = True
			End If
			columnTableName = CType(Me.Columns("TableName"), CCCDataColumn)
			If Not columnTableName Is Nothing Then
				columnTableName.DataSourceColumnID = New Guid("e24a45ce-9643-4875-ab6a-ac95d02f4a96")
				columnTableName.ColumnType = ColumnType.DBColumn
				columnTableName.DBIsRequired = False
			End If
		End If
	End Sub

	''' <summary>
	''' Builds the schema. For each column it first asks FindColumn, with False, for an existing
	''' column of that name, and creates and adds a new one only when none is found. An existing
	''' column therefore keeps its own type and length settings. A new column gets its CLR type,
	''' MappingType.Element for XML output, its GUID, DBColumn type, required flag and, for some
	''' strings, a MaxLength. New columns are added in the order of these blocks.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True
		columnCreatedBy = Me.FindColumn("CreatedBy", False)
		If columnCreatedBy Is Nothing Then
			columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(String), Nothing, MappingType.Element, New Guid("a4a08518-79f5-4cd8-bcb4-e63e4883fed5"))
			Me.Columns.Add(columnCreatedBy)
			columnCreatedBy.ColumnType = ColumnType.DBColumn
			columnCreatedBy.DBIsRequired = False
			' ADO.NET enforces MaxLength when a value is set: a 51-character CreatedBy throws,
			' while 50 characters are accepted.
			columnCreatedBy.MaxLength = 50
		End If
		columnCreatedDate = Me.FindColumn("CreatedDate", False)
		' CreatedDate, DueDate, Expires and SentDate are DateTime columns without MaxLength, which
		' ADO.NET applies only to strings.
		If columnCreatedDate Is Nothing Then
			columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("ffbaaaa4-38eb-443f-b67c-5748e65d3f1e"))
			Me.Columns.Add(columnCreatedDate)
			columnCreatedDate.ColumnType = ColumnType.DBColumn
			columnCreatedDate.DBIsRequired = False
		End If
		columnDataSourceID = Me.FindColumn("DataSourceID", False)
		If columnDataSourceID Is Nothing Then
			columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("fdd574aa-e534-4da5-9bea-939db01ecc9f"))
			Me.Columns.Add(columnDataSourceID)
			columnDataSourceID.ColumnType = ColumnType.DBColumn
			columnDataSourceID.DBIsRequired = False
		End If
		columnDataSourceLinkID = Me.FindColumn("DataSourceLinkID", False)
		If columnDataSourceLinkID Is Nothing Then
			columnDataSourceLinkID = New CCCDataColumn("DataSourceLinkID", GetType(Guid), Nothing, MappingType.Element, New Guid("8a49f4cb-6b69-49c7-8355-a85cfd9ab09b"))
			Me.Columns.Add(columnDataSourceLinkID)
			columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
			columnDataSourceLinkID.DBIsRequired = False
		End If
		columnDelivered = Me.FindColumn("Delivered", False)
		If columnDelivered Is Nothing Then
			columnDelivered = New CCCDataColumn("Delivered", GetType(Boolean), Nothing, MappingType.Element, New Guid("52d36692-7f56-40a7-905d-c44ea47195fa"))
			Me.Columns.Add(columnDelivered)
			columnDelivered.ColumnType = ColumnType.DBColumn
			columnDelivered.DBIsRequired = False
		End If
		columnDeliveryReportRequired = Me.FindColumn("DeliveryReportRequired", False)
		If columnDeliveryReportRequired Is Nothing Then
			columnDeliveryReportRequired = New CCCDataColumn("DeliveryReportRequired", GetType(Boolean), Nothing, MappingType.Element, New Guid("1c967832-2661-4011-a4c3-f5ce68ac6776"))
			Me.Columns.Add(columnDeliveryReportRequired)
			columnDeliveryReportRequired.ColumnType = ColumnType.DBColumn
			columnDeliveryReportRequired.DBIsRequired = False
		End If
		columnDueDate = Me.FindColumn("DueDate", False)
		If columnDueDate Is Nothing Then
			columnDueDate = New CCCDataColumn("DueDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("f8cce2a0-4e2b-4cc9-82cb-046fcc9e6c96"))
			Me.Columns.Add(columnDueDate)
			columnDueDate.ColumnType = ColumnType.DBColumn
			columnDueDate.DBIsRequired = False
		End If
		columnErrorMessage = Me.FindColumn("ErrorMessage", False)
		If columnErrorMessage Is Nothing Then
			columnErrorMessage = New CCCDataColumn("ErrorMessage", GetType(String), Nothing, MappingType.Element, New Guid("1dd03102-16fb-42c7-a652-7153b7ef1dc8"))
			Me.Columns.Add(columnErrorMessage)
			columnErrorMessage.ColumnType = ColumnType.DBColumn
			columnErrorMessage.DBIsRequired = False
			' ErrorMessage allows up to 1000 characters, the largest limit here. Message and
			' Response get no MaxLength, so they keep ADO.NET's default of -1, meaning no limit.
			columnErrorMessage.MaxLength = 1000
		End If
		columnExpires = Me.FindColumn("Expires", False)
		If columnExpires Is Nothing Then
			columnExpires = New CCCDataColumn("Expires", GetType(DateTime), Nothing, MappingType.Element, New Guid("78c64b5c-c40c-4eb4-9265-8a2eddab631f"))
			Me.Columns.Add(columnExpires)
			columnExpires.ColumnType = ColumnType.DBColumn
			columnExpires.DBIsRequired = False
		End If
		' Message is required but has no length limit, unlike MobileNo below.
		columnMessage = Me.FindColumn("Message", False)
		If columnMessage Is Nothing Then
			columnMessage = New CCCDataColumn("Message", GetType(String), Nothing, MappingType.Element, New Guid("80a0f75f-6d1e-4380-9ae9-3b4b0d69de87"))
			Me.Columns.Add(columnMessage)
			columnMessage.ColumnType = ColumnType.DBColumn
			columnMessage.DBIsRequired = True
		End If
		columnMessageID = Me.FindColumn("MessageID", False)
		If columnMessageID Is Nothing Then
			columnMessageID = New CCCDataColumn("MessageID", GetType(String), Nothing, MappingType.Element, New Guid("9529f0f7-8052-46a9-8ed5-b68f280eb157"))
			Me.Columns.Add(columnMessageID)
			columnMessageID.ColumnType = ColumnType.DBColumn
			columnMessageID.DBIsRequired = False
			columnMessageID.MaxLength = 255
		End If
		columnMobileNo = Me.FindColumn("MobileNo", False)
		If columnMobileNo Is Nothing Then
			columnMobileNo = New CCCDataColumn("MobileNo", GetType(String), Nothing, MappingType.Element, New Guid("fc8c9c4b-8350-4400-a39c-24f02bda2759"))
			Me.Columns.Add(columnMobileNo)
			columnMobileNo.ColumnType = ColumnType.DBColumn
			columnMobileNo.DBIsRequired = True
			' MobileNo is capped at 20 characters, so a 21-character value, spaces and a leading
			' plus sign included, throws on assignment.
			columnMobileNo.MaxLength = 20
		End If
		columnPendingID = Me.FindColumn("PendingID", False)
		If columnPendingID Is Nothing Then
			columnPendingID = New CCCDataColumn("PendingID", GetType(Guid), Nothing, MappingType.Element, New Guid("34147675-3c6a-4808-913d-d7a94af11e4d"))
			Me.Columns.Add(columnPendingID)
			columnPendingID.ColumnType = ColumnType.DBColumn
			columnPendingID.DBIsRequired = False
		End If
		columnQueuedTaskID = Me.FindColumn("QueuedTaskID", False)
		If columnQueuedTaskID Is Nothing Then
			columnQueuedTaskID = New CCCDataColumn("QueuedTaskID", GetType(Guid), Nothing, MappingType.Element, New Guid("61c87652-9259-42e5-9155-56a6017c640b"))
			Me.Columns.Add(columnQueuedTaskID)
			columnQueuedTaskID.ColumnType = ColumnType.DBColumn
			columnQueuedTaskID.DBIsRequired = False
		End If
		columnReportID = Me.FindColumn("ReportID", False)
		If columnReportID Is Nothing Then
			columnReportID = New CCCDataColumn("ReportID", GetType(Guid), Nothing, MappingType.Element, New Guid("a56d19e5-aa7e-4b35-a7d1-a3c73af6e2ee"))
			Me.Columns.Add(columnReportID)
			columnReportID.ColumnType = ColumnType.DBColumn
			columnReportID.DBIsRequired = False
		End If
		columnReportName = Me.FindColumn("ReportName", False)
		If columnReportName Is Nothing Then
			columnReportName = New CCCDataColumn("ReportName", GetType(String), Nothing, MappingType.Element, New Guid("d54d82bb-f5c3-4b8c-9f87-bcb0b6a61d1a"))
			Me.Columns.Add(columnReportName)
			columnReportName.ColumnType = ColumnType.DBColumn
			columnReportName.DBIsRequired = False
			columnReportName.MaxLength = 100
		End If
		columnResponse = Me.FindColumn("Response", False)
		If columnResponse Is Nothing Then
			columnResponse = New CCCDataColumn("Response", GetType(String), Nothing, MappingType.Element, New Guid("608e32aa-df08-4c7d-8997-069fe0f5fdf8"))
			Me.Columns.Add(columnResponse)
			columnResponse.ColumnType = ColumnType.DBColumn
			columnResponse.DBIsRequired = False
		End If
		columnRowDescription = Me.FindColumn("RowDescription", False)
		If columnRowDescription Is Nothing Then
			columnRowDescription = New CCCDataColumn("RowDescription", GetType(String), Nothing, MappingType.Element, New Guid("08d03472-6536-4476-b44d-7f5aeb28636a"))
			Me.Columns.Add(columnRowDescription)
			columnRowDescription.ColumnType = ColumnType.DBColumn
			columnRowDescription.DBIsRequired = False
			columnRowDescription.MaxLength = 255
		End If
		columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", False)
		If columnRowPrimaryKeyValue Is Nothing Then
			columnRowPrimaryKeyValue = New CCCDataColumn("RowPrimaryKeyValue", GetType(String), Nothing, MappingType.Element, New Guid("8b5379e6-636c-4efd-a368-a57dd3d9e529"))
			Me.Columns.Add(columnRowPrimaryKeyValue)
			columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
			columnRowPrimaryKeyValue.DBIsRequired = False
			columnRowPrimaryKeyValue.MaxLength = 100
		End If
		columnSendErrorToEmailOnError = Me.FindColumn("SendErrorToEmailOnError", False)
		If columnSendErrorToEmailOnError Is Nothing Then
			' SendErrorToEmailOnError is a String column of up to 100 characters, while Delivered
			' and DeliveryReportRequired are Boolean.
			columnSendErrorToEmailOnError = New CCCDataColumn("SendErrorToEmailOnError", GetType(String), Nothing, MappingType.Element, New Guid("20b6ecf6-1f81-4bc5-a063-b46f8e35a62c"))
			Me.Columns.Add(columnSendErrorToEmailOnError)
			columnSendErrorToEmailOnError.ColumnType = ColumnType.DBColumn
			columnSendErrorToEmailOnError.DBIsRequired = False
			columnSendErrorToEmailOnError.MaxLength = 100
		End If
		columnSentDate = Me.FindColumn("SentDate", False)
		If columnSentDate Is Nothing Then
			columnSentDate = New CCCDataColumn("SentDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("ce6e8d06-ca23-43db-b976-eecd373591c2"))
			Me.Columns.Add(columnSentDate)
			columnSentDate.ColumnType = ColumnType.DBColumn
			columnSentDate.DBIsRequired = False
		End If
		columnSMSCount = Me.FindColumn("SMSCount", False)
		If columnSMSCount Is Nothing Then
			' SMSCount is Integer, so a row holds a whole-number count or DBNull, since the column
			' is not required.
			columnSMSCount = New CCCDataColumn("SMSCount", GetType(Integer), Nothing, MappingType.Element, New Guid("6bf072ae-8d37-487b-a1a9-330a61f68525"))
			Me.Columns.Add(columnSMSCount)
			columnSMSCount.ColumnType = ColumnType.DBColumn
			columnSMSCount.DBIsRequired = False
		End If
		columnSMSID = Me.FindColumn("SMSID", False)
		If columnSMSID Is Nothing Then
			' SMSID is the key column and the only one given AllowDBNull = False, so the DataTable
			' itself rejects a DBNull SMSID. This applies only when the column is created here; a
			' found column keeps its own setting.
			columnSMSID = New CCCDataColumn("SMSID", GetType(Guid), Nothing, MappingType.Element, New Guid("bef0fc30-e7f4-4475-a1e7-11d602f7bc04"))
			Me.Columns.Add(columnSMSID)
			columnSMSID.ColumnType = ColumnType.DBColumn
			columnSMSID.DBIsRequired = True
			columnSMSID.AllowDBNull = False
		End If
		columnSMSStatus = Me.FindColumn("SMSStatus", False)
		If columnSMSStatus Is Nothing Then
			columnSMSStatus = New CCCDataColumn("SMSStatus", GetType(String), Nothing, MappingType.Element, New Guid("cd048fb3-d545-41ba-bc76-4cfc55034147"))
			Me.Columns.Add(columnSMSStatus)
			columnSMSStatus.ColumnType = ColumnType.DBColumn
			columnSMSStatus.DBIsRequired = False
			columnSMSStatus.MaxLength = 50
		End If
		columnSMSStatusID = Me.FindColumn("SMSStatusID", False)
		If columnSMSStatusID Is Nothing Then
			' SMSStatusID is an Integer and required, while SMSStatus beside it is an optional
			' string of up to 50 characters. No constraint in this class links the two.
			columnSMSStatusID = New CCCDataColumn("SMSStatusID", GetType(Integer), Nothing, MappingType.Element, New Guid("3f0e68a0-120d-49e7-a568-4dce16cf6dd8"))
			Me.Columns.Add(columnSMSStatusID)
			columnSMSStatusID.ColumnType = ColumnType.DBColumn
			columnSMSStatusID.DBIsRequired = True
		End If
		columnTableName = Me.FindColumn("TableName", False)
		If columnTableName Is Nothing Then
			columnTableName = New CCCDataColumn("TableName", GetType(String), Nothing, MappingType.Element, New Guid("e24a45ce-9643-4875-ab6a-ac95d02f4a96"))
			Me.Columns.Add(columnTableName)
			columnTableName.ColumnType = ColumnType.DBColumn
			columnTableName.DBIsRequired = False
			columnTableName.MaxLength = 128
		End If
		' isPrimaryKey = True makes SMSID the table's PrimaryKey, which Rows.Find in FindBySMSID
		' needs. Adding the constraint checks rows already present, so duplicate SMSIDs would make
		' Add throw. It must follow the column blocks so columnSMSID is set.
		Me.Constraints.Add(New UniqueConstraint("PK_CCC_SMS", New System.Data.DataColumn() {columnSMSID}, True))
		' InitVars runs last, once every column exists. All fields are freshly bound to this
		' table, so its guarded block is skipped on this path.
		Me.InitVars()
	End Sub

	''' <summary>
	''' ADO.NET calls this whenever the table builds a row, for NewRow and when loading, so each row
	''' of this table is a CCC_SMSRow.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New CCC_SMSRow(builder)
	End Function

	''' <summary>
	''' Uses the primary key from InitClass through Rows.Find. Returns Nothing when no row has that
	''' SMSID, and CType keeps Nothing. For example, after adding one row with SMSID g,
	''' FindBySMSID(g) returns it. A second row with g cannot be added because of PK_CCC_SMS.
	''' </summary>
	Public Function FindBySMSID(ByVal SMSID As Guid) As CCC_SMSRow
		Return CType(Me.Rows.Find(New Object() {SMSID}), CCC_SMSRow)
	End Function

	''' <summary>
	''' Shared identifiers exposed for links that name this table. Each call parses its literal into
	''' a new but equal Guid, so callers must compare by value. Nothing in this class reads them.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_MessageData_MessageIDToCCC_SMS() As Guid
		Get
			Return New Guid("07e297ad-90d8-4d86-bd6f-0eef8bf43114")
		End Get
	End Property

	Public Shared ReadOnly Property LinkCCC_SMSToCCC_Report() As Guid
		Get
			Return New Guid("2c06e06b-c961-4682-9652-b22cac950e6f")
		End Get
	End Property

	Public Shared ReadOnly Property LinkCCC_SMSToCCC_SMSStatus() As Guid
		Get
			Return New Guid("5a6b8182-85c9-459f-8870-6c803be3cfc2")
		End Get
	End Property

	''' <summary>
	''' LinkCCC_SMSToCCC_DataSource and LinkCCC_SMSToCCC_DataSource_Link return different GUIDs, so
	''' code choosing a link must use the exact property it needs.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_SMSToCCC_DataSource() As Guid
		Get
			Return New Guid("b78ef70a-751b-45ce-93c5-ec923dac5984")
		End Get
	End Property

	''' <summary>
	''' Shared identifier like those above, parsed anew on each read.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_ListItemToCCC_SMS() As Guid
		Get
			Return New Guid("c52e8204-b950-4219-9849-253867dac0b8")
		End Get
	End Property

	Public Shared ReadOnly Property LinkCCC_SMSToCCC_DataSource_Link() As Guid
		Get
			Return New Guid("fe63cac5-39d9-4f21-bbbb-2052d16e9e65")
		End Get
	End Property

End Class
