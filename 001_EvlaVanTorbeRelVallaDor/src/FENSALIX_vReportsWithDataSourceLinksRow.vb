' Exposes one row of the reports-with-links view as typed properties, and each property reads and
' writes its own column through the owning table's column accessor. The table adapter's Load reads
' IsMessage, ReportName, ScreenContext, the data source and link IDs, the two captions and the two
' key-field lists from each row. It then writes LinkName and may rewrite ReportName, so both hold
' computed values once loading ends. Rows are built by the table from a DataRowBuilder, and
' GetPrintableItem is the one member that reads its column without the converter.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' Typed row over the reports-with-links view. Every getter converts the raw item through
''' FENSALIXDataTypeConverter, and every setter writes through
''' FENSALIXDataSetLibrary.SetRowItemData. DebuggerStepThrough makes the debugger step over
''' these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_vReportsWithDataSourceLinksRow
 
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vReportsWithDataSourceLinksDataTable)


       ''' <summary>
       ''' The constructor is Protected Friend and takes a DataRowBuilder, so rows come from the
       ''' table's own row creation, such as NewRow, and not from code outside this assembly or its
       ''' subclasses. The builder ties the new row to its table, which is how Me.Table reaches the
       ''' column accessors that every property uses.
       ''' </summary>
       Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Passed to GetLinkDescription together with ParentDataSourceID when LinkName is built at
	''' load; it takes no part in the permission or screen-context checks.
	''' </summary>
	Public Property ChildDataSourceID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ChildDataSourceIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Child-side caption handed to GetLinkDescription together with ParentDataSourceLinkCaption.
	''' Changing it alters the text LinkName gets on the next load, and with it any suffix added to
	''' ReportName.
	''' </summary>
	Public Property ChildDataSourceLinkCaption() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChildDataSourceLinkCaptionColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceLinkCaptionColumn, value)
		End Set
	End Property

	''' <summary>
	''' Compared with ParentKeyFields at load, ordinally and ignoring case. Only a difference lets
	''' the LinkName suffix reach ReportName, so editing either list can add or remove the suffix on
	''' the next load.
	''' </summary>
	Public Property ChildKeyFields() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChildKeyFieldsColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildKeyFieldsColumn, value)
		End Set
	End Property

	Public Property CountOfMessages() As Nullable(Of Int32)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Int32))(Me.GetItemData(Me.Table.CountOfMessagesColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfMessagesColumn, value)
		End Set
	End Property

	''' <summary>
	''' First argument to GetLinkDescription, which also receives the data source list the adapter
	''' fetched once for the whole load.
	''' </summary>
	Public Property DataSourceID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Gates the ReportName suffix at load: Nothing and Guid.Empty both leave the name unchanged,
	''' and any other value still needs the two key-field lists to differ. The value is also passed
	''' to GetLinkDescription, so LinkName is built even when no suffix follows.
	''' </summary>
	Public Property DataSourceLinkID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceLinkIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceLinkIDColumn, value)
		End Set
	End Property

	Public Property DataSourceName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceNameColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceNameColumn, value)
		End Set
	End Property

	Public Property IsChart() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsChartColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsChartColumn, value)
		End Set
	End Property

	Public Property IsDocument() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsDocumentColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsDocumentColumn, value)
		End Set
	End Property

	Public Property IsEmail() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEmailColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEmailColumn, value)
		End Set
	End Property

	Public Property IsEnvelope() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEnvelopeColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEnvelopeColumn, value)
		End Set
	End Property

	Public Property IsExport() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsExportColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsExportColumn, value)
		End Set
	End Property

	Public Property IsFixed() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
		End Set
	End Property

	Public Property IsGrid() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsGridColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsGridColumn, value)
		End Set
	End Property

	Public Property IsLinkedToDataSourceScreens() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsLinkedToDataSourceScreensColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsLinkedToDataSourceScreensColumn, value)
		End Set
	End Property

	''' <summary>
	''' Three-state flag that Load reads twice. Only True makes the permission check use the Message
	''' object type, while False and Nothing both fall back to Report. GetLinkDescription receives
	''' GetValueOrDefault, so Nothing arrives there as False.
	''' </summary>
	Public Property IsMessage() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsMessageColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsMessageColumn, value)
		End Set
	End Property

	Public Property IsNotification() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsNotificationColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsNotificationColumn, value)
		End Set
	End Property

	Public Property IsPaper() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsPaperColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsPaperColumn, value)
		End Set
	End Property

	Public Property IsReport() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsReportColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsReportColumn, value)
		End Set
	End Property

	Public Property IsSMS() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsSMSColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSMSColumn, value)
		End Set
	End Property

	Public Property IsTeams() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsTeamsColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsTeamsColumn, value)
		End Set
	End Property

       ''' <summary>
       ''' Overwritten by Load for every row that passes the permission and screen-context checks,
       ''' so whatever the view supplied is replaced by the GetLinkDescription result; rows that
       ''' fail those checks are deleted instead.
       ''' </summary>
       Public Property LinkName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkNameColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LinkNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Parent-side counterpart of ChildDataSourceID, passed to GetLinkDescription in the same call.
	''' </summary>
	Public Property ParentDataSourceID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ParentDataSourceIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceIDColumn, value)
		End Set
	End Property

	Public Property ParentDataSourceLinkCaption() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ParentDataSourceLinkCaptionColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceLinkCaptionColumn, value)
		End Set
	End Property

	Public Property ParentKeyFields() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ParentKeyFieldsColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentKeyFieldsColumn, value)
		End Set
	End Property

	''' <summary>
	''' Typed Object, so the converter's result comes back with no cast; GetPrintableItem reads the
	''' same column as ICCCPrintableItem.
	''' </summary>
	Public Property PrintableItem() As Object
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Object)(Me.GetItemData(Me.Table.PrintableItemColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PrintableItemColumn, value)
		End Set
	End Property

       ''' <summary>
       ''' Typed as String, unlike the Guid-typed ReportID and DataSourceLinkID, so the column's
       ''' value is requested from the converter as text.
       ''' </summary>
       Public Property ReportAndLinkID() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportAndLinkIDColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportAndLinkIDColumn, value)
           End Set
       End Property

	Public Property ReportID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
		End Set
	End Property

	Public Property ReportIDToReplace() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportIDToReplaceColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDToReplaceColumn, value)
		End Set
	End Property

	''' <summary>
	''' Load passes this name to the permission check before any suffix is added, then may set it to
	''' a form such as "Sales (LinkName)". After loading, the value read here can therefore differ
	''' from the stored name, and it no longer matches the name the permission check used.
	''' </summary>
	Public Property ReportName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportNameColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportNameColumn, value)
		End Set
	End Property

	Public Property ReportSourceID() As Nullable(Of ReportSource)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of ReportSource))(Me.GetItemData(Me.Table.ReportSourceIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Passed to FENSALIXExecutionContext.ContainsAny. If that returns False, the row is
	''' deleted at load, unless the table's ignore flag is set.
	''' </summary>
	Public Property ScreenContext() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScreenContextColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenContextColumn, value)
		End Set
	End Property

	Public Property Tooltip() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TooltipColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TooltipColumn, value)
		End Set
	End Property


	''' <summary>
	''' Reads the raw item without FENSALIXDataTypeConverter. TryCast returns Nothing when the
	''' stored value, DBNull included, does not implement ICCCPrintableItem. Callers must handle
	''' Nothing.
	''' </summary>
	Public ReadOnly Property GetPrintableItem() As ICCCPrintableItem
		Get
			' The default indexer reads the current row version, so for a row that Load has marked
			' deleted this read throws rather than returning Nothing; check RowState before
			' calling it on rows taken from the loaded table.
			Return TryCast(Me(Me.Table.PrintableItemColumn), ICCCPrintableItem)
		End Get
	End Property
   End Class
