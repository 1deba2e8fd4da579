''' <summary>
''' Defines an in-memory table of email records named FENSALIX_Email, with typed access to its 29
''' columns, on top of FENSALIXTypedDataTableBase. The constructor runs InitClass. InitClass reuses
''' or creates each column and sets its identifying GUID, data type, flags and length limit, then
''' makes EmailID the primary key and calls InitVars. InitVars and the column properties keep the
''' private column fields pointing at this table's own columns, and FindByEmailID looks rows up
''' through the key. Shared properties return fixed link GUIDs, and DebuggerStepThrough makes the
''' debugger step over the whole class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_EmailDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_EmailRow, FENSALIX_EmailDataTableAdapter)

	''' <summary>
	''' Each column field caches this table's column of the same name. InitClass sets every one of
	''' them, and InitVars can reassign them. InitVars also uses this first field as its test for
	''' whether the whole set needs re-reading, so it must never be Nothing when InitVars runs.
	''' </summary>
	Private columnBCCRecipientAddress As FENSALIXDataColumn

	Private columnBody As FENSALIXDataColumn

	Private columnBodyFormatID As FENSALIXDataColumn

	''' <summary>
	''' Holds a short text form of Body. InitClass caps it at 1000 characters when it creates the
	''' column.
	''' </summary>
	Private columnBodyPlainTextPreview As FENSALIXDataColumn

	Private columnCCRecipientAddress As FENSALIXDataColumn

	Private columnCreatedBy As FENSALIXDataColumn

	Private columnCreatedDate As FENSALIXDataColumn

	Private columnDataSourceID As FENSALIXDataColumn

	Private columnDataSourceLinkID As FENSALIXDataColumn

	Private columnDueDate As FENSALIXDataColumn

	''' <summary>
	''' The key column: InitClass builds the PK_FENSALIX_Email primary key on it, and FindByEmailID
	''' searches on it.
	''' </summary>
	Private columnEmailID As FENSALIXDataColumn

	Private columnEmailMessageStatusID As FENSALIXDataColumn

	Private columnEmailStatus As FENSALIXDataColumn

	Private columnErrorMessage As FENSALIXDataColumn

	Private columnExpires As FENSALIXDataColumn

	Private columnFromAddress As FENSALIXDataColumn

	Private columnHasAttachment As FENSALIXDataColumn

	''' <summary>
	''' PendingID, QueuedTaskID, DataSourceLinkID, ReportID and EmailID are all Guid columns. Only
	''' EmailID is kept non-null by the table itself.
	''' </summary>
	Private columnPendingID As FENSALIXDataColumn

	Private columnQueuedTaskID As FENSALIXDataColumn

	Private columnRecipientAddress As FENSALIXDataColumn

	Private columnRecordingOptionID As FENSALIXDataColumn

	Private columnReportID As FENSALIXDataColumn

	Private columnReportName As FENSALIXDataColumn

	Private columnRowDescription As FENSALIXDataColumn

	Private columnRowPrimaryKeyValue As FENSALIXDataColumn

	Private columnSendErrorToEmailOnError As FENSALIXDataColumn

	Private columnSentDate As FENSALIXDataColumn

	Private columnSubject As FENSALIXDataColumn

	Private columnTableName As FENSALIXDataColumn

	''' <summary>
	''' Passes every column-change event straight to the base handler with nothing added, so this
	''' override changes no behaviour.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so only code in the same assembly can build the table. InitClass must run here
	''' because every column accessor, InitVars and FindByEmailID depend on the fields and key it
	''' sets up.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_Email")
		Call InitClass
	End Sub

	''' <summary>
	''' Fixed identifier this table reports to its base class. The GUID is parsed from the same
	''' constant text on every call, so every caller gets an equal value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As System.Guid
		Get
			Return New System.Guid("edc0392b-6fd2-4d7f-9066-13063e4da22c")
		End Get
	End Property

	''' <summary>
	''' Accessor pattern shared by most column properties. If the cached field is Nothing, or holds
	''' a column whose Table is another table, it looks the column up again by name through
	''' FindColumn(name, True) and caches the result. Otherwise it returns the field with no lookup.
	''' </summary>
	Public ReadOnly Property BCCRecipientAddressColumn As FENSALIXDataColumn
		Get
			' Example: if the field still refers to a column owned by a different table instance,
			' Table IsNot Me is true, so the field is replaced by this table's own
			' BCCRecipientAddress column before it is returned.
			If columnBCCRecipientAddress Is Nothing OrElse columnBCCRecipientAddress.Table IsNot Me Then
				columnBCCRecipientAddress = Me.FindColumn("BCCRecipientAddress", True)
			End If
			Return columnBCCRecipientAddress
		End Get
	End Property

	Public ReadOnly Property BodyColumn As FENSALIXDataColumn
		Get
			If columnBody Is Nothing OrElse columnBody.Table IsNot Me Then
				columnBody = Me.FindColumn("Body", True)
			End If
			Return columnBody
		End Get
	End Property

	''' <summary>
	''' Byte column when InitClass creates it, so only whole values from 0 to 255 fit.
	''' </summary>
	Public ReadOnly Property BodyFormatIDColumn As FENSALIXDataColumn
		Get
			If columnBodyFormatID Is Nothing OrElse columnBodyFormatID.Table IsNot Me Then
				columnBodyFormatID = Me.FindColumn("BodyFormatID", True)
			End If
			Return columnBodyFormatID
		End Get
	End Property

	''' <summary>
	''' Returns the capped preview column; see the 1000-character limit in InitClass.
	''' </summary>
	Public ReadOnly Property BodyPlainTextPreviewColumn As FENSALIXDataColumn
		Get
			If columnBodyPlainTextPreview Is Nothing OrElse columnBodyPlainTextPreview.Table IsNot Me Then
				columnBodyPlainTextPreview = Me.FindColumn("BodyPlainTextPreview", True)
			End If
			Return columnBodyPlainTextPreview
		End Get
	End Property

	Public ReadOnly Property CCRecipientAddressColumn As FENSALIXDataColumn
		Get
			If columnCCRecipientAddress Is Nothing OrElse columnCCRecipientAddress.Table IsNot Me Then
				columnCCRecipientAddress = Me.FindColumn("CCRecipientAddress", True)
			End If
			Return columnCCRecipientAddress
		End Get
	End Property

	Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
		Get
			If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
				columnCreatedBy = Me.FindColumn("CreatedBy", True)
			End If
			Return columnCreatedBy
		End Get
	End Property

	''' <summary>
	''' CreatedDate, DueDate, Expires and SentDate are the Date columns of this table.
	''' </summary>
	Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
		Get
			If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
				columnCreatedDate = Me.FindColumn("CreatedDate", True)
			End If
			Return columnCreatedDate
		End Get
	End Property

	''' <summary>
	''' Unlike the lazily resolved accessors, this returns the field exactly as stored, with no
	''' Nothing or ownership check. It reflects whatever InitClass or InitVars last assigned.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
		Get
			Return columnDataSourceID
		End Get
	End Property

	''' <summary>
	''' Re-resolved on demand, like BCCRecipientAddressColumn.
	''' </summary>
	Public ReadOnly Property DataSourceLinkIDColumn As FENSALIXDataColumn
		Get
			If columnDataSourceLinkID Is Nothing OrElse columnDataSourceLinkID.Table IsNot Me Then
				columnDataSourceLinkID = Me.FindColumn("DataSourceLinkID", True)
			End If
			Return columnDataSourceLinkID
		End Get
	End Property

	Public ReadOnly Property DueDateColumn As FENSALIXDataColumn
		Get
			If columnDueDate Is Nothing OrElse columnDueDate.Table IsNot Me Then
				columnDueDate = Me.FindColumn("DueDate", True)
			End If
			Return columnDueDate
		End Get
	End Property

	''' <summary>
	''' The primary-key column, returned directly without re-resolving. FindByEmailID depends on
	''' this same column being the table's key.
	''' </summary>
	Public ReadOnly Property EmailIDColumn As FENSALIXDataColumn
		Get
			Return columnEmailID
		End Get
	End Property

	''' <summary>
	''' Integer column when InitClass creates it.
	''' </summary>
	Public ReadOnly Property EmailMessageStatusIDColumn As FENSALIXDataColumn
		Get
			If columnEmailMessageStatusID Is Nothing OrElse columnEmailMessageStatusID.Table IsNot Me Then
				columnEmailMessageStatusID = Me.FindColumn("EmailMessageStatusID", True)
			End If
			Return columnEmailMessageStatusID
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup, like DataSourceIDColumn. It is one of two columns given
	''' ColumnType 2 instead of 1.
	''' </summary>
	Public ReadOnly Property EmailStatusColumn As FENSALIXDataColumn
		Get
			Return columnEmailStatus
		End Get
	End Property

	''' <summary>
	''' Capped at 1000 characters when InitClass creates it.
	''' </summary>
	Public ReadOnly Property ErrorMessageColumn As FENSALIXDataColumn
		Get
			If columnErrorMessage Is Nothing OrElse columnErrorMessage.Table IsNot Me Then
				columnErrorMessage = Me.FindColumn("ErrorMessage", True)
			End If
			Return columnErrorMessage
		End Get
	End Property

	Public ReadOnly Property ExpiresColumn As FENSALIXDataColumn
		Get
			If columnExpires Is Nothing OrElse columnExpires.Table IsNot Me Then
				columnExpires = Me.FindColumn("Expires", True)
			End If
			Return columnExpires
		End Get
	End Property

	''' <summary>
	''' Capped at 100 characters when InitClass creates it.
	''' </summary>
	Public ReadOnly Property FromAddressColumn As FENSALIXDataColumn
		Get
			If columnFromAddress Is Nothing OrElse columnFromAddress.Table IsNot Me Then
				columnFromAddress = Me.FindColumn("FromAddress", True)
			End If
			Return columnFromAddress
		End Get
	End Property

	''' <summary>
	''' Boolean column, and the other column besides EmailStatus that carries ColumnType 2.
	''' </summary>
	Public ReadOnly Property HasAttachmentColumn As FENSALIXDataColumn
		Get
			If columnHasAttachment Is Nothing OrElse columnHasAttachment.Table IsNot Me Then
				columnHasAttachment = Me.FindColumn("HasAttachment", True)
			End If
			Return columnHasAttachment
		End Get
	End Property

	Public ReadOnly Property PendingIDColumn As FENSALIXDataColumn
		Get
			If columnPendingID Is Nothing OrElse columnPendingID.Table IsNot Me Then
				columnPendingID = Me.FindColumn("PendingID", True)
			End If
			Return columnPendingID
		End Get
	End Property

	Public ReadOnly Property QueuedTaskIDColumn As FENSALIXDataColumn
		Get
			If columnQueuedTaskID Is Nothing OrElse columnQueuedTaskID.Table IsNot Me Then
				columnQueuedTaskID = Me.FindColumn("QueuedTaskID", True)
			End If
			Return columnQueuedTaskID
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup. Unlike FromAddress, InitClass gives this column no MaxLength,
	''' and the same holds for BCC and CC.
	''' </summary>
	Public ReadOnly Property RecipientAddressColumn As FENSALIXDataColumn
		Get
			Return columnRecipientAddress
		End Get
	End Property

	Public ReadOnly Property RecordingOptionIDColumn As FENSALIXDataColumn
		Get
			If columnRecordingOptionID Is Nothing OrElse columnRecordingOptionID.Table IsNot Me Then
				columnRecordingOptionID = Me.FindColumn("RecordingOptionID", True)
			End If
			Return columnRecordingOptionID
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup. Marked DBIsRequired in both InitClass and InitVars.
	''' </summary>
	Public ReadOnly Property ReportIDColumn As FENSALIXDataColumn
		Get
			Return columnReportID
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup. Required, and capped at 100 characters when created.
	''' </summary>
	Public ReadOnly Property ReportNameColumn As FENSALIXDataColumn
		Get
			Return columnReportName
		End Get
	End Property

	Public ReadOnly Property RowDescriptionColumn As FENSALIXDataColumn
		Get
			If columnRowDescription Is Nothing OrElse columnRowDescription.Table IsNot Me Then
				columnRowDescription = Me.FindColumn("RowDescription", True)
			End If
			Return columnRowDescription
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup. Stored as a String of at most 100 characters, not as a typed
	''' key.
	''' </summary>
	Public ReadOnly Property RowPrimaryKeyValueColumn As FENSALIXDataColumn
		Get
			Return columnRowPrimaryKeyValue
		End Get
	End Property

	''' <summary>
	''' String column limited to 100 characters, not a Boolean, despite what its name suggests.
	''' </summary>
	Public ReadOnly Property SendErrorToEmailOnErrorColumn As FENSALIXDataColumn
		Get
			If columnSendErrorToEmailOnError Is Nothing OrElse columnSendErrorToEmailOnError.Table IsNot Me Then
				columnSendErrorToEmailOnError = Me.FindColumn("SendErrorToEmailOnError", True)
			End If
			Return columnSendErrorToEmailOnError
		End Get
	End Property

	''' <summary>
	''' Returned directly from the field, like the other accessors that skip the ownership check.
	''' </summary>
	Public ReadOnly Property SentDateColumn As FENSALIXDataColumn
		Get
			Return columnSentDate
		End Get
	End Property

	''' <summary>
	''' Returned without re-lookup. Required and capped at 256 characters when created.
	''' </summary>
	Public ReadOnly Property SubjectColumn As FENSALIXDataColumn
		Get
			Return columnSubject
		End Get
	End Property

	''' <summary>
	''' Re-resolved on demand. The column is capped at 128 characters when created.
	''' </summary>
	Public ReadOnly Property TableNameColumn As FENSALIXDataColumn
		Get
			If columnTableName Is Nothing OrElse columnTableName.Table IsNot Me Then
				columnTableName = Me.FindColumn("TableName", True)
			End If
			Return columnTableName
		End Get
	End Property

	''' <summary>
	''' Re-reads every column field from Columns by name and reapplies its DataSourceColumnID,
	''' ColumnType and DBIsRequired. It does not touch MaxLength or AllowDBNull, so those keep
	''' whatever the column already had. The GUIDs here must match the ones InitClass passes when
	''' creating each column, so a change to one must be made in both places.
	''' </summary>
	Public Overrides Sub InitVars()
		' Uses the BCC field as the single test for the whole set. If that field already belongs
		' to this table, every field is taken as current and nothing is re-read. When InitClass
		' calls this method, all fields were just bound to this table, so the block is skipped.
		' Reading .Table on Nothing would throw, so the BCC field must be set first.
		If columnBCCRecipientAddress.Table IsNot Me Then
			' Columns(name) returns Nothing when no column has that name, and the IsNot
			' Nothing check then skips the metadata. CType throws InvalidCastException if the
			' column exists but is a plain DataColumn rather than a FENSALIXDataColumn.
			columnBCCRecipientAddress = CType(Me.Columns("BCCRecipientAddress"), FENSALIXDataColumn)
			If columnBCCRecipientAddress IsNot Nothing Then
				columnBCCRecipientAddress.DataSourceColumnID = New System.Guid("960a658b-d81f-4c58-af79-7714d3395ccd")
				' Every column here gets ColumnType 1 except EmailStatus and HasAttachment, which
				' get 2, the same split InitClass uses.
				columnBCCRecipientAddress.ColumnType = CType(1, ColumnType)
				columnBCCRecipientAddress.DBIsRequired = False
			End If

			columnBody = CType(Me.Columns("Body"), FENSALIXDataColumn)
			If columnBody IsNot Nothing Then
				columnBody.DataSourceColumnID = New System.Guid("6100274a-8ea1-42b7-9511-d4f599756491")
				columnBody.ColumnType = CType(1, ColumnType)
				columnBody.DBIsRequired = False
			End If

			columnBodyFormatID = CType(Me.Columns("BodyFormatID"), FENSALIXDataColumn)
			If columnBodyFormatID IsNot Nothing Then
				columnBodyFormatID.DataSourceColumnID = New System.Guid("4e0c868e-fcbb-4689-88a8-fcd90d4ae03c")
				columnBodyFormatID.ColumnType = CType(1, ColumnType)
				columnBodyFormatID.DBIsRequired = False
			End If

			columnBodyPlainTextPreview = CType(Me.Columns("BodyPlainTextPreview"), FENSALIXDataColumn)
			If columnBodyPlainTextPreview IsNot Nothing Then
				columnBodyPlainTextPreview.DataSourceColumnID = New System.Guid("91567ebf-ee4e-483c-a6ce-c5f0bc995e86")
				columnBodyPlainTextPreview.ColumnType = CType(1, ColumnType)
				columnBodyPlainTextPreview.DBIsRequired = False
			End If

			columnCCRecipientAddress = CType(Me.Columns("CCRecipientAddress"), FENSALIXDataColumn)
			If columnCCRecipientAddress IsNot Nothing Then
				columnCCRecipientAddress.DataSourceColumnID = New System.Guid("89504811-25a0-4eb5-89a5-d0836f26ff1c")
				columnCCRecipientAddress.ColumnType = CType(1, ColumnType)
				columnCCRecipientAddress.DBIsRequired = False
			End If

			columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
			If columnCreatedBy IsNot Nothing Then
				columnCreatedBy.DataSourceColumnID = New System.Guid("9b9e64c3-edaa-42b5-8b6c-7167930358f3")
				columnCreatedBy.ColumnType = CType(1, ColumnType)
				columnCreatedBy.DBIsRequired = False
			End If

			columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
			If columnCreatedDate IsNot Nothing Then
				columnCreatedDate.DataSourceColumnID = New System.Guid("9525df2f-34d7-4f6d-b42a-14d738b9a7fe")
				columnCreatedDate.ColumnType = CType(1, ColumnType)
				columnCreatedDate.DBIsRequired = False
			End If

			columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
			If columnDataSourceID IsNot Nothing Then
				columnDataSourceID.DataSourceColumnID = New System.Guid("d173d068-e1f5-4ea7-8183-79524c574959")
				columnDataSourceID.ColumnType = CType(1, ColumnType)
				' DataSourceID is one of six columns flagged DBIsRequired, with EmailID, ReportID,
				' ReportName, RowPrimaryKeyValue and Subject. The flag is separate from
				' AllowDBNull, which this method never sets.
				columnDataSourceID.DBIsRequired = True
			End If

			columnDataSourceLinkID = CType(Me.Columns("DataSourceLinkID"), FENSALIXDataColumn)
			If columnDataSourceLinkID IsNot Nothing Then
				columnDataSourceLinkID.DataSourceColumnID = New System.Guid("618224d0-2607-46f8-97a5-37294c964a76")
				columnDataSourceLinkID.ColumnType = CType(1, ColumnType)
				columnDataSourceLinkID.DBIsRequired = False
			End If

			columnDueDate = CType(Me.Columns("DueDate"), FENSALIXDataColumn)
			If columnDueDate IsNot Nothing Then
				columnDueDate.DataSourceColumnID = New System.Guid("3cf29466-685c-4131-9be1-f530dbcfa882")
				columnDueDate.ColumnType = CType(1, ColumnType)
				columnDueDate.DBIsRequired = False
			End If

			columnEmailID = CType(Me.Columns("EmailID"), FENSALIXDataColumn)
			If columnEmailID IsNot Nothing Then
				columnEmailID.DataSourceColumnID = New System.Guid("c7e2e8fe-48fd-4ca0-a3c9-a8ac8d294a78")
				columnEmailID.ColumnType = CType(1, ColumnType)
				' Reapplies the required flag to the key column. Its non-null rule comes from
				' AllowDBNull and the primary key set in InitClass, not from this flag.
				columnEmailID.DBIsRequired = True
			End If

			columnEmailMessageStatusID = CType(Me.Columns("EmailMessageStatusID"), FENSALIXDataColumn)
			If columnEmailMessageStatusID IsNot Nothing Then
				columnEmailMessageStatusID.DataSourceColumnID = New System.Guid("078e40be-dd03-42e0-b5a7-1647a45aeb2e")
				columnEmailMessageStatusID.ColumnType = CType(1, ColumnType)
				columnEmailMessageStatusID.DBIsRequired = False
			End If

			columnEmailStatus = CType(Me.Columns("EmailStatus"), FENSALIXDataColumn)
			If columnEmailStatus IsNot Nothing Then
				columnEmailStatus.DataSourceColumnID = New System.Guid("f496315b-62f9-4237-a6c2-b1d9d1202bd5")
				' EmailStatus receives ColumnType 2 here, matching InitClass.
				columnEmailStatus.ColumnType = CType(2, ColumnType)
				columnEmailStatus.DBIsRequired = False
			End If

			columnErrorMessage = CType(Me.Columns("ErrorMessage"), FENSALIXDataColumn)
			If columnErrorMessage IsNot Nothing Then
				columnErrorMessage.DataSourceColumnID = New System.Guid("66f987d9-561a-4d6a-989f-c9a77ab6272e")
				columnErrorMessage.ColumnType = CType(1, ColumnType)
				columnErrorMessage.DBIsRequired = False
			End If

			columnExpires = CType(Me.Columns("Expires"), FENSALIXDataColumn)
			If columnExpires IsNot Nothing Then
				columnExpires.DataSourceColumnID = New System.Guid("37bb71a5-8d0d-4c93-82fc-ecf93135cf46")
				columnExpires.ColumnType = CType(1, ColumnType)
				columnExpires.DBIsRequired = False
			End If

			columnFromAddress = CType(Me.Columns("FromAddress"), FENSALIXDataColumn)
			If columnFromAddress IsNot Nothing Then
				columnFromAddress.DataSourceColumnID = New System.Guid("931dbf8b-067f-44eb-ad84-22bd814cd219")
				columnFromAddress.ColumnType = CType(1, ColumnType)
				columnFromAddress.DBIsRequired = False
			End If

			columnHasAttachment = CType(Me.Columns("HasAttachment"), FENSALIXDataColumn)
			If columnHasAttachment IsNot Nothing Then
				columnHasAttachment.DataSourceColumnID = New System.Guid("b334657b-8337-48cd-a1a3-1b7830e1dfe4")
				' HasAttachment receives ColumnType 2 as well.
				columnHasAttachment.ColumnType = CType(2, ColumnType)
				columnHasAttachment.DBIsRequired = False
			End If

			columnPendingID = CType(Me.Columns("PendingID"), FENSALIXDataColumn)
			If columnPendingID IsNot Nothing Then
				columnPendingID.DataSourceColumnID = New System.Guid("9977f1c4-4b98-4a1f-94e0-da60cd3d76b3")
				columnPendingID.ColumnType = CType(1, ColumnType)
				columnPendingID.DBIsRequired = False
			End If

			columnQueuedTaskID = CType(Me.Columns("QueuedTaskID"), FENSALIXDataColumn)
			If columnQueuedTaskID IsNot Nothing Then
				columnQueuedTaskID.DataSourceColumnID = New System.Guid("1708e686-fa20-4d3c-9bd7-b26c78bfbaa0")
				columnQueuedTaskID.ColumnType = CType(1, ColumnType)
				columnQueuedTaskID.DBIsRequired = False
			End If

			columnRecipientAddress = CType(Me.Columns("RecipientAddress"), FENSALIXDataColumn)
			If columnRecipientAddress IsNot Nothing Then
				columnRecipientAddress.DataSourceColumnID = New System.Guid("587168f1-f34f-45c4-8e1b-ccaedabf7912")
				columnRecipientAddress.ColumnType = CType(1, ColumnType)
				columnRecipientAddress.DBIsRequired = False
			End If

			columnRecordingOptionID = CType(Me.Columns("RecordingOptionID"), FENSALIXDataColumn)
			If columnRecordingOptionID IsNot Nothing Then
				columnRecordingOptionID.DataSourceColumnID = New System.Guid("64c964fe-ec8d-4b21-a12a-60e4d1632e75")
				columnRecordingOptionID.ColumnType = CType(1, ColumnType)
				columnRecordingOptionID.DBIsRequired = False
			End If

			columnReportID = CType(Me.Columns("ReportID"), FENSALIXDataColumn)
			If columnReportID IsNot Nothing Then
				columnReportID.DataSourceColumnID = New System.Guid("9004a41e-f5c0-4397-bd93-693d633aea68")
				columnReportID.ColumnType = CType(1, ColumnType)
				' ReportID stays required when InitVars reruns, as in InitClass.
				columnReportID.DBIsRequired = True
			End If

			columnReportName = CType(Me.Columns("ReportName"), FENSALIXDataColumn)
			If columnReportName IsNot Nothing Then
				columnReportName.DataSourceColumnID = New System.Guid("9d7d3b9b-fa4c-4cef-b835-3ca9a4e1775a")
				columnReportName.ColumnType = CType(1, ColumnType)
				columnReportName.DBIsRequired = True
			End If

			columnRowDescription = CType(Me.Columns("RowDescription"), FENSALIXDataColumn)
			If columnRowDescription IsNot Nothing Then
				columnRowDescription.DataSourceColumnID = New System.Guid("5aff57cc-038a-4699-aea2-2f9acf9ce455")
				columnRowDescription.ColumnType = CType(1, ColumnType)
				columnRowDescription.DBIsRequired = False
			End If

			columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
			If columnRowPrimaryKeyValue IsNot Nothing Then
				columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("2b254354-0ff0-4230-9943-e78932a3707c")
				columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
				columnRowPrimaryKeyValue.DBIsRequired = True
			End If

			columnSendErrorToEmailOnError = CType(Me.Columns("SendErrorToEmailOnError"), FENSALIXDataColumn)
			If columnSendErrorToEmailOnError IsNot Nothing Then
				columnSendErrorToEmailOnError.DataSourceColumnID = New System.Guid("b770177f-1807-400e-adba-94d7db472a11")
				columnSendErrorToEmailOnError.ColumnType = CType(1, ColumnType)
				columnSendErrorToEmailOnError.DBIsRequired = False
			End If

			columnSentDate = CType(Me.Columns("SentDate"), FENSALIXDataColumn)
			If columnSentDate IsNot Nothing Then
				columnSentDate.DataSourceColumnID = New System.Guid("308ab351-997a-439e-991f-67c8ca67c238")
				columnSentDate.ColumnType = CType(1, ColumnType)
				columnSentDate.DBIsRequired = False
			End If

			columnSubject = CType(Me.Columns("Subject"), FENSALIXDataColumn)
			If columnSubject IsNot Nothing Then
				columnSubject.DataSourceColumnID = New System.Guid("e988a63d-56f5-485c-b86c-c37e7786fe62")
				columnSubject.ColumnType = CType(1, ColumnType)
				' Subject is the last of the six required columns, in the same alphabetical order
				' InitClass uses.
				columnSubject.DBIsRequired = True
			End If

			columnTableName = CType(Me.Columns("TableName"), FENSALIXDataColumn)
			If columnTableName IsNot Nothing Then
				columnTableName.DataSourceColumnID = New System.Guid("823885b6-16d2-43ec-ab15-8078fa983598")
				columnTableName.ColumnType = CType(1, ColumnType)
				columnTableName.DBIsRequired = False
			End If

		End If
	End Sub

	''' <summary>
	''' Builds the schema once per instance. For each column in alphabetical order, it reuses a
	''' column of that name if the table already has one and leaves its settings as found. Otherwise
	''' it creates a FENSALIXDataColumn with the data type and GUID shown, adds it, then sets its
	''' flags and, for most string columns, a MaxLength. The key and the InitVars call come last
	''' because both need every field already bound.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True

		' FindColumn with False returns Nothing when the column is absent, as the next test relies
		' on. In that case the column is created here. A column that is found keeps its own type
		' and limits.
		columnBCCRecipientAddress = MyBase.FindColumn("BCCRecipientAddress", False)
		If columnBCCRecipientAddress Is Nothing Then
			' This GUID is the same value InitVars writes to DataSourceColumnID for
			' BCCRecipientAddress. Every column follows this same pairing.
			columnBCCRecipientAddress = New FENSALIXDataColumn("BCCRecipientAddress", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("960a658b-d81f-4c58-af79-7714d3395ccd"))
			MyBase.Columns.Add(columnBCCRecipientAddress)
			' Flags are set only after the column is added, and only on newly created columns. A
			' reused column gets them later from InitVars.
			columnBCCRecipientAddress.ColumnType = CType(1, ColumnType)
			columnBCCRecipientAddress.DBIsRequired = False
		End If

		columnBody = MyBase.FindColumn("Body", False)
		If columnBody Is Nothing Then
			columnBody = New FENSALIXDataColumn("Body", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("6100274a-8ea1-42b7-9511-d4f599756491"))
			MyBase.Columns.Add(columnBody)
			columnBody.ColumnType = CType(1, ColumnType)
			columnBody.DBIsRequired = False
		End If

		columnBodyFormatID = MyBase.FindColumn("BodyFormatID", False)
		If columnBodyFormatID Is Nothing Then
			' A Byte column, so assigning 256 or -1 fails conversion and the value is not stored.
			' RecordingOptionID has the same range.
			columnBodyFormatID = New FENSALIXDataColumn("BodyFormatID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("4e0c868e-fcbb-4689-88a8-fcd90d4ae03c"))
			MyBase.Columns.Add(columnBodyFormatID)
			columnBodyFormatID.ColumnType = CType(1, ColumnType)
			columnBodyFormatID.DBIsRequired = False
		End If

		columnBodyPlainTextPreview = MyBase.FindColumn("BodyPlainTextPreview", False)
		If columnBodyPlainTextPreview Is Nothing Then
			columnBodyPlainTextPreview = New FENSALIXDataColumn("BodyPlainTextPreview", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("91567ebf-ee4e-483c-a6ce-c5f0bc995e86"))
			MyBase.Columns.Add(columnBodyPlainTextPreview)
			columnBodyPlainTextPreview.ColumnType = CType(1, ColumnType)
			columnBodyPlainTextPreview.DBIsRequired = False
			' DataColumn.MaxLength makes the table reject longer strings. A 1000-character preview
			' is accepted, and a 1001-character one throws when assigned.
			columnBodyPlainTextPreview.MaxLength = 1000
		End If

		columnCCRecipientAddress = MyBase.FindColumn("CCRecipientAddress", False)
		If columnCCRecipientAddress Is Nothing Then
			columnCCRecipientAddress = New FENSALIXDataColumn("CCRecipientAddress", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("89504811-25a0-4eb5-89a5-d0836f26ff1c"))
			MyBase.Columns.Add(columnCCRecipientAddress)
			columnCCRecipientAddress.ColumnType = CType(1, ColumnType)
			columnCCRecipientAddress.DBIsRequired = False
		End If

		columnCreatedBy = MyBase.FindColumn("CreatedBy", False)
		If columnCreatedBy Is Nothing Then
			columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9b9e64c3-edaa-42b5-8b6c-7167930358f3"))
			MyBase.Columns.Add(columnCreatedBy)
			columnCreatedBy.ColumnType = CType(1, ColumnType)
			columnCreatedBy.DBIsRequired = False
			' CreatedBy accepts at most 50 characters.
			columnCreatedBy.MaxLength = 50
		End If

		columnCreatedDate = MyBase.FindColumn("CreatedDate", False)
		If columnCreatedDate Is Nothing Then
			' A Date column, so values are stored as DateTime.
			columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("9525df2f-34d7-4f6d-b42a-14d738b9a7fe"))
			MyBase.Columns.Add(columnCreatedDate)
			columnCreatedDate.ColumnType = CType(1, ColumnType)
			columnCreatedDate.DBIsRequired = False
		End If

		columnDataSourceID = MyBase.FindColumn("DataSourceID", False)
		If columnDataSourceID Is Nothing Then
			' The Guid type is enforced for DataSourceID, and the column is marked required.
			columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d173d068-e1f5-4ea7-8183-79524c574959"))
			MyBase.Columns.Add(columnDataSourceID)
			columnDataSourceID.ColumnType = CType(1, ColumnType)
			columnDataSourceID.DBIsRequired = True
		End If

		columnDataSourceLinkID = MyBase.FindColumn("DataSourceLinkID", False)
		If columnDataSourceLinkID Is Nothing Then
			columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("618224d0-2607-46f8-97a5-37294c964a76"))
			MyBase.Columns.Add(columnDataSourceLinkID)
			columnDataSourceLinkID.ColumnType = CType(1, ColumnType)
			columnDataSourceLinkID.DBIsRequired = False
		End If

		columnDueDate = MyBase.FindColumn("DueDate", False)
		If columnDueDate Is Nothing Then
			columnDueDate = New FENSALIXDataColumn("DueDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("3cf29466-685c-4131-9be1-f530dbcfa882"))
			MyBase.Columns.Add(columnDueDate)
			columnDueDate.ColumnType = CType(1, ColumnType)
			columnDueDate.DBIsRequired = False
		End If

		columnEmailID = MyBase.FindColumn("EmailID", False)
		If columnEmailID Is Nothing Then
			columnEmailID = New FENSALIXDataColumn("EmailID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c7e2e8fe-48fd-4ca0-a3c9-a8ac8d294a78"))
			MyBase.Columns.Add(columnEmailID)
			columnEmailID.ColumnType = CType(1, ColumnType)
			columnEmailID.DBIsRequired = True
			' EmailID is the only column this method sets AllowDBNull False on directly. Assigning
			' DBNull to it raises an error instead of leaving a row without a key.
			columnEmailID.AllowDBNull = False
		End If

		columnEmailMessageStatusID = MyBase.FindColumn("EmailMessageStatusID", False)
		If columnEmailMessageStatusID Is Nothing Then
			' Integer column, unlike the two Byte columns BodyFormatID and RecordingOptionID.
			columnEmailMessageStatusID = New FENSALIXDataColumn("EmailMessageStatusID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("078e40be-dd03-42e0-b5a7-1647a45aeb2e"))
			MyBase.Columns.Add(columnEmailMessageStatusID)
			columnEmailMessageStatusID.ColumnType = CType(1, ColumnType)
			columnEmailMessageStatusID.DBIsRequired = False
		End If

		columnEmailStatus = MyBase.FindColumn("EmailStatus", False)
		If columnEmailStatus Is Nothing Then
			columnEmailStatus = New FENSALIXDataColumn("EmailStatus", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f496315b-62f9-4237-a6c2-b1d9d1202bd5"))
			MyBase.Columns.Add(columnEmailStatus)
			' ColumnType 2 together with a 50-character limit.
			columnEmailStatus.ColumnType = CType(2, ColumnType)
			columnEmailStatus.DBIsRequired = False
			columnEmailStatus.MaxLength = 50
		End If

		columnErrorMessage = MyBase.FindColumn("ErrorMessage", False)
		If columnErrorMessage Is Nothing Then
			columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("66f987d9-561a-4d6a-989f-c9a77ab6272e"))
			MyBase.Columns.Add(columnErrorMessage)
			columnErrorMessage.ColumnType = CType(1, ColumnType)
			columnErrorMessage.DBIsRequired = False
			columnErrorMessage.MaxLength = 1000
		End If

		columnExpires = MyBase.FindColumn("Expires", False)
		If columnExpires Is Nothing Then
			columnExpires = New FENSALIXDataColumn("Expires", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("37bb71a5-8d0d-4c93-82fc-ecf93135cf46"))
			MyBase.Columns.Add(columnExpires)
			columnExpires.ColumnType = CType(1, ColumnType)
			columnExpires.DBIsRequired = False
		End If

		columnFromAddress = MyBase.FindColumn("FromAddress", False)
		If columnFromAddress Is Nothing Then
			columnFromAddress = New FENSALIXDataColumn("FromAddress", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("931dbf8b-067f-44eb-ad84-22bd814cd219"))
			MyBase.Columns.Add(columnFromAddress)
			columnFromAddress.ColumnType = CType(1, ColumnType)
			columnFromAddress.DBIsRequired = False
			columnFromAddress.MaxLength = 100
		End If

		columnHasAttachment = MyBase.FindColumn("HasAttachment", False)
		If columnHasAttachment Is Nothing Then
			' Boolean column, the other ColumnType 2 column.
			columnHasAttachment = New FENSALIXDataColumn("HasAttachment", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b334657b-8337-48cd-a1a3-1b7830e1dfe4"))
			MyBase.Columns.Add(columnHasAttachment)
			columnHasAttachment.ColumnType = CType(2, ColumnType)
			columnHasAttachment.DBIsRequired = False
		End If

		columnPendingID = MyBase.FindColumn("PendingID", False)
		If columnPendingID Is Nothing Then
			columnPendingID = New FENSALIXDataColumn("PendingID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("9977f1c4-4b98-4a1f-94e0-da60cd3d76b3"))
			MyBase.Columns.Add(columnPendingID)
			columnPendingID.ColumnType = CType(1, ColumnType)
			columnPendingID.DBIsRequired = False
		End If

		columnQueuedTaskID = MyBase.FindColumn("QueuedTaskID", False)
		If columnQueuedTaskID Is Nothing Then
			columnQueuedTaskID = New FENSALIXDataColumn("QueuedTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1708e686-fa20-4d3c-9bd7-b26c78bfbaa0"))
			MyBase.Columns.Add(columnQueuedTaskID)
			columnQueuedTaskID.ColumnType = CType(1, ColumnType)
			columnQueuedTaskID.DBIsRequired = False
		End If

		columnRecipientAddress = MyBase.FindColumn("RecipientAddress", False)
		If columnRecipientAddress Is Nothing Then
			columnRecipientAddress = New FENSALIXDataColumn("RecipientAddress", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("587168f1-f34f-45c4-8e1b-ccaedabf7912"))
			MyBase.Columns.Add(columnRecipientAddress)
			columnRecipientAddress.ColumnType = CType(1, ColumnType)
			columnRecipientAddress.DBIsRequired = False
		End If

		columnRecordingOptionID = MyBase.FindColumn("RecordingOptionID", False)
		If columnRecordingOptionID Is Nothing Then
			columnRecordingOptionID = New FENSALIXDataColumn("RecordingOptionID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("64c964fe-ec8d-4b21-a12a-60e4d1632e75"))
			MyBase.Columns.Add(columnRecordingOptionID)
			columnRecordingOptionID.ColumnType = CType(1, ColumnType)
			columnRecordingOptionID.DBIsRequired = False
		End If

		columnReportID = MyBase.FindColumn("ReportID", False)
		If columnReportID Is Nothing Then
			' ReportID is a required Guid column. Nothing here enforces that a matching report
			' exists.
			columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("9004a41e-f5c0-4397-bd93-693d633aea68"))
			MyBase.Columns.Add(columnReportID)
			columnReportID.ColumnType = CType(1, ColumnType)
			columnReportID.DBIsRequired = True
		End If

		columnReportName = MyBase.FindColumn("ReportName", False)
		If columnReportName Is Nothing Then
			columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9d7d3b9b-fa4c-4cef-b835-3ca9a4e1775a"))
			MyBase.Columns.Add(columnReportName)
			columnReportName.ColumnType = CType(1, ColumnType)
			' ReportName is required and, a line later, limited to 100 characters.
			columnReportName.DBIsRequired = True
			columnReportName.MaxLength = 100
		End If

		columnRowDescription = MyBase.FindColumn("RowDescription", False)
		If columnRowDescription Is Nothing Then
			columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5aff57cc-038a-4699-aea2-2f9acf9ce455"))
			MyBase.Columns.Add(columnRowDescription)
			columnRowDescription.ColumnType = CType(1, ColumnType)
			columnRowDescription.DBIsRequired = False
			columnRowDescription.MaxLength = 255
		End If

		columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", False)
		If columnRowPrimaryKeyValue Is Nothing Then
			columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2b254354-0ff0-4230-9943-e78932a3707c"))
			MyBase.Columns.Add(columnRowPrimaryKeyValue)
			columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
			columnRowPrimaryKeyValue.DBIsRequired = True
			' Primary key values of other rows are kept as text, up to 100 characters, so keys of
			' any type must be converted to strings before storage.
			columnRowPrimaryKeyValue.MaxLength = 100
		End If

		columnSendErrorToEmailOnError = MyBase.FindColumn("SendErrorToEmailOnError", False)
		If columnSendErrorToEmailOnError Is Nothing Then
			' Created as a String column of up to 100 characters.
			columnSendErrorToEmailOnError = New FENSALIXDataColumn("SendErrorToEmailOnError", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b770177f-1807-400e-adba-94d7db472a11"))
			MyBase.Columns.Add(columnSendErrorToEmailOnError)
			columnSendErrorToEmailOnError.ColumnType = CType(1, ColumnType)
			columnSendErrorToEmailOnError.DBIsRequired = False
			columnSendErrorToEmailOnError.MaxLength = 100
		End If

		columnSentDate = MyBase.FindColumn("SentDate", False)
		If columnSentDate Is Nothing Then
			columnSentDate = New FENSALIXDataColumn("SentDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("308ab351-997a-439e-991f-67c8ca67c238"))
			MyBase.Columns.Add(columnSentDate)
			columnSentDate.ColumnType = CType(1, ColumnType)
			columnSentDate.DBIsRequired = False
		End If

		columnSubject = MyBase.FindColumn("Subject", False)
		If columnSubject Is Nothing Then
			columnSubject = New FENSALIXDataColumn("Subject", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e988a63d-56f5-485c-b86c-c37e7786fe62"))
			MyBase.Columns.Add(columnSubject)
			columnSubject.ColumnType = CType(1, ColumnType)
			columnSubject.DBIsRequired = True
			' Subject allows 256 characters, more than most other text columns here.
			columnSubject.MaxLength = 256
		End If

		columnTableName = MyBase.FindColumn("TableName", False)
		If columnTableName Is Nothing Then
			columnTableName = New FENSALIXDataColumn("TableName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("823885b6-16d2-43ec-ab15-8078fa983598"))
			MyBase.Columns.Add(columnTableName)
			columnTableName.ColumnType = CType(1, ColumnType)
			columnTableName.DBIsRequired = False
			' TableName allows up to 128 characters.
			columnTableName.MaxLength = 128
		End If

		' The True argument makes this unique constraint the table's primary key on EmailID.
		' FindByEmailID depends on that, and adding a second row with an EmailID already present
		' raises a ConstraintException.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Email", New System.Data.DataColumn() { Me.columnEmailID }, True))
		' Runs last, after every field holds this table's column, so the InitVars guard sees the
		' BCC column owned by Me and changes nothing.
		Me.InitVars
	End Sub

	''' <summary>
	''' Makes every row this table creates a FENSALIX_EmailRow, which the cast in FindByEmailID
	''' relies on.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As DataRow
		Return New FENSALIX_EmailRow(builder)
	End Function

	''' <summary>
	''' Looks up a row by its EmailID value through the primary key set in InitClass. Rows.Find
	''' returns Nothing when no row has that key, so callers must check for Nothing. The cast works
	''' because NewRowFromBuilder creates every row as FENSALIX_EmailRow.
	''' </summary>
	Public Function FindByEmailID(EmailID As System.Guid) As FENSALIX_EmailRow
		' Find takes one key value per primary-key column, so the array holds just the one Guid.
		Return CType(Me.Rows.Find(New Object() { EmailID }), FENSALIX_EmailRow)
	End Function

	''' <summary>
	''' Each Link property returns a fixed GUID parsed anew on each call. The value names a link
	''' between this table and the one in the property name, and callers compare or pass these
	''' values instead of using the strings.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_Report() As Guid
		Get
			Return New System.Guid("01dc47ed-fc8f-4c18-abbf-a9b23f8dbc75")
		End Get
	End Property

	''' <summary>
	''' Constant link GUID for the DataSource_Link pairing.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_DataSource_Link() As Guid
		Get
			Return New System.Guid("1492ef3c-0aa2-4a5b-ae15-c9c7e1876613")
		End Get
	End Property

	''' <summary>
	''' This link is named with FENSALIX_Email as the second table, unlike the ones above.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailAttachmentToFENSALIX_Email() As Guid
		Get
			Return New System.Guid("2cc34c24-f6ba-4e53-9d3e-226aec8a0ca0")
		End Get
	End Property

	''' <summary>
	''' Constant link GUID for the EmailMessageStatus pairing.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_EmailMessageStatus() As Guid
		Get
			Return New System.Guid("3b1c3b52-73a9-477c-a64a-55049ca278ed")
		End Get
	End Property

	''' <summary>
	''' Constant link GUID for the MessageData_MessageID pairing, also named with this table second.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_MessageData_MessageIDToFENSALIX_Email() As Guid
		Get
			Return New System.Guid("95aed071-bd84-4df4-992c-133ac9658ebd")
		End Get
	End Property

	''' <summary>
	''' Constant link GUID for the DataSource pairing.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_DataSource() As Guid
		Get
			Return New System.Guid("a53e01ad-d638-495e-a5c5-04d3f788d488")
		End Get
	End Property

	''' <summary>
	''' Constant link GUID for the ListItem pairing, named with this table second.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Email() As Guid
		Get
			Return New System.Guid("cef19334-aed6-4482-b306-8da169dc7604")
		End Get
	End Property

End Class
