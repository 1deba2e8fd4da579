' Presents one row of a FENSALIX_AzureADTeamsDataTable as strongly typed properties. Each read
' calls GetItemData from the FENSALIXTypedDataRowBase base class with a column object taken from
' Table, then passes the raw cell to the imported generic Convert. Each write hands the row, the
' same column and the new value to FENSALIXDataSetLibrary.SetRowItemData. The class declares no
' fields, so every value lives in the row's cells and is shared with anything else reading the
' underlying DataRow. Nothing in this class derives one property from another, so setting a
' property changes only its own column.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter

''' <summary>
''' The debugger does not stop inside these accessors while stepping, so single-stepping a property
''' access will not show the GetItemData call or the Convert result here.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_AzureADTeamsRow

	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADTeamsDataTable)

	''' <summary>
	''' The DataRowBuilder is supplied by System.Data and outside code cannot create one, so new
	''' rows come from the owning table's row-creation path rather than from a direct New on this
	''' class.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Every property follows one pattern. The getter reads the cell with GetItemData and
	''' converts it, and the setter writes through FENSALIXDataSetLibrary.SetRowItemData. Change
	''' both sides together so that a value written reads back as the same type.
	''' </summary>
	Public Property AzureADDataSourceID As System.Nullable(Of System.Guid)
		Get
			' Convert(Of T) is the generic member of the imported FENSALIXDataTypeConverter.
			' It decides whether an empty cell comes back as Nothing or as a value.
			Return Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Table.AzureADDataSourceIDColumn))
		End Get
		Set
			' The Nullable(Of Guid) is boxed for the call, and a Nullable with no value boxes to
			' Nothing. An unset ID therefore reaches SetRowItemData as Nothing, not as Guid.Empty.
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADDataSourceIDColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The status text is kept in its own column, apart from the AzureADProcessingStatusID enum
	''' below.
	''' </summary>
	Public Property AzureADProcessingStatus As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.AzureADProcessingStatusColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADProcessingStatusColumn, Value)
		End Set
	End Property

	''' <summary>
	''' Nothing here keeps this enum ID in step with the AzureADProcessingStatus text. For example,
	''' changing only the ID leaves the text holding the old status, so the caller must set both.
	''' </summary>
	Public Property AzureADProcessingStatusID As System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.AzureADProcessingStatus)
		Get
			Return Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.AzureADProcessingStatus))(Me.GetItemData(Table.AzureADProcessingStatusIDColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADProcessingStatusIDColumn, Value)
		End Set
	End Property

	''' <summary>
	''' This uses the same text-plus-ID arrangement as the processing status. AzureADSendingStatus
	''' and AzureADSendingStatusID are independent columns, and the caller has to update them
	''' together.
	''' </summary>
	Public Property AzureADSendingStatus As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.AzureADSendingStatusColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADSendingStatusColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The enum type has the same name as the String property above, so inside this class a bare
	''' AzureADSendingStatus means the property. The type is therefore spelled with the
	''' Global.EvlaVan.TorbeRel.VallaDor prefix to reach the enum.
	''' </summary>
	Public Property AzureADSendingStatusID As System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus)
		Get
			Return Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus))(Me.GetItemData(Table.AzureADSendingStatusIDColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADSendingStatusIDColumn, Value)
		End Set
	End Property

	''' <summary>
	''' This value is Guid-typed, unlike ExternalAzureADTeamsID further down, which is a String. The
	''' two are separate columns, and neither is derived from the other here.
	''' </summary>
	Public Property AzureADTeamsID As System.Nullable(Of System.Guid)
		Get
			Return Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Table.AzureADTeamsIDColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADTeamsIDColumn, Value)
		End Set
	End Property

	''' <summary>
	''' No format check is made on the link here. Any string, including Nothing, goes straight to
	''' SetRowItemData.
	''' </summary>
	Public Property AzureADTeamsWebLink As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.AzureADTeamsWebLinkColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADTeamsWebLinkColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The counts are Nullable(Of Integer), so an empty cell stays distinct from zero. VB nullable
	''' arithmetic propagates the empty value: if CountOfChannel reads Nothing, CountOfChannel + 1
	''' is also Nothing rather than 1, so totals should test HasValue first.
	''' </summary>
	Public Property CountOfChannel As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfChannelColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfChannelColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The counts form a grid of Expired, Failed and Pending against Channel, ChannelMember,
	''' ChannelOwner and TeamOwner. None of these columns is computed here, and CountOfChannel is
	''' not checked against the sum of its Expired, Failed and Pending parts.
	''' </summary>
	Public Property CountOfExpiredChannel As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfExpiredChannelColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfExpiredChannelColumn, Value)
		End Set
	End Property

	Public Property CountOfExpiredChannelMember As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfExpiredChannelMemberColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfExpiredChannelMemberColumn, Value)
		End Set
	End Property

	Public Property CountOfExpiredChannelOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfExpiredChannelOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfExpiredChannelOwnerColumn, Value)
		End Set
	End Property

	Public Property CountOfExpiredTeamOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfExpiredTeamOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfExpiredTeamOwnerColumn, Value)
		End Set
	End Property

	Public Property CountOfFailedChannel As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfFailedChannelColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfFailedChannelColumn, Value)
		End Set
	End Property

	Public Property CountOfFailedChannelMember As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfFailedChannelMemberColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfFailedChannelMemberColumn, Value)
		End Set
	End Property

	Public Property CountOfFailedChannelOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfFailedChannelOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfFailedChannelOwnerColumn, Value)
		End Set
	End Property

	Public Property CountOfFailedTeamOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfFailedTeamOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfFailedTeamOwnerColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The member and owner totals are stored values like CountOfChannel. Changing the breakdown
	''' columns does not update them.
	''' </summary>
	Public Property CountOfMember As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfMemberColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfMemberColumn, Value)
		End Set
	End Property

	Public Property CountOfOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfOwnerColumn, Value)
		End Set
	End Property

	Public Property CountOfPendingChannel As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfPendingChannelColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfPendingChannelColumn, Value)
		End Set
	End Property

	Public Property CountOfPendingChannelMember As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfPendingChannelMemberColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfPendingChannelMemberColumn, Value)
		End Set
	End Property

	Public Property CountOfPendingChannelOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfPendingChannelOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfPendingChannelOwnerColumn, Value)
		End Set
	End Property

	Public Property CountOfPendingTeamOwner As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfPendingTeamOwnerColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfPendingTeamOwnerColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The audit columns CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate are plain
	''' setters. Nothing in this class stamps them automatically, so whoever writes the row must
	''' fill them.
	''' </summary>
	Public Property CreatedBy As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.CreatedByColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, Value)
		End Set
	End Property

	Public Property CreatedDate As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.CreatedDateColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, Value)
		End Set
	End Property

	''' <summary>
	''' DeletedOn is only a stored date. Nothing here hides, filters or rejects a row once it is
	''' set.
	''' </summary>
	Public Property DeletedOn As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.DeletedOnColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DeletedOnColumn, Value)
		End Set
	End Property

	Public Property DueDate As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.DueDateColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DueDateColumn, Value)
		End Set
	End Property

	Public Property ErrorMessage As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.ErrorMessageColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, Value)
		End Set
	End Property

	''' <summary>
	''' This is a plain stored date. No property here compares ExpiresOn with DueDate or the current
	''' time, and the CountOfExpired columns are not computed from it in this class.
	''' </summary>
	Public Property ExpiresOn As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.ExpiresOnColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpiresOnColumn, Value)
		End Set
	End Property

	Public Property ExternalAzureADTeamsID As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.ExternalAzureADTeamsIDColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExternalAzureADTeamsIDColumn, Value)
		End Set
	End Property

	''' <summary>
	''' Unlike the processing and sending statuses, ImportStatus has no enum ID counterpart in this
	''' row.
	''' </summary>
	Public Property ImportStatus As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.ImportStatusColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ImportStatusColumn, Value)
		End Set
	End Property

	Public Property LastModifiedBy As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.LastModifiedByColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, Value)
		End Set
	End Property

	Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
		End Set
	End Property

	''' <summary>
	''' This Guid column is held separately from AzureADTeamsID and AzureADDataSourceID, and nothing
	''' here ties them together.
	''' </summary>
	Public Property ObjectRowPrimaryKeyValue As System.Nullable(Of System.Guid)
		Get
			Return Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Table.ObjectRowPrimaryKeyValueColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectRowPrimaryKeyValueColumn, Value)
		End Set
	End Property

	Public Property SentDate As System.Nullable(Of System.DateTime)
		Get
			Return Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Table.SentDateColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SentDateColumn, Value)
		End Set
	End Property

	Public Property TeamName As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.TeamNameColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TeamNameColumn, Value)
		End Set
	End Property

	Public Property TeamsTemplateCaption As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.TeamsTemplateCaptionColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TeamsTemplateCaptionColumn, Value)
		End Set
	End Property

	''' <summary>
	''' The template ID, name and caption are three independent columns. Setting TeamsTemplateID
	''' does not refresh TeamsTemplateName or TeamsTemplateCaption, so the caller must keep them
	''' consistent.
	''' </summary>
	Public Property TeamsTemplateID As System.Nullable(Of Integer)
		Get
			Return Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.TeamsTemplateIDColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TeamsTemplateIDColumn, Value)
		End Set
	End Property

	Public Property TeamsTemplateName As System.String
		Get
			Return Convert(Of System.String)(Me.GetItemData(Table.TeamsTemplateNameColumn))
		End Get
		Set
			Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TeamsTemplateNameColumn, Value)
		End Set
	End Property

End Class
