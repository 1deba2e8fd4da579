Imports FENSALIXClient
''' <summary>
''' DebuggerStepThrough applies to every accessor in the class, including ReportDataToUse and the
''' CanUse properties, so the debugger steps over all of them. Remove the attribute to step into
''' that logic.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class FENSALIX_ReportRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ReportDataTable)
#Region "ProtectFromUserCode"

    ''' <summary>
    ''' The owning table builds rows of this type through a DataRowBuilder, in the usual way for
    ''' ADO.NET typed rows. Protected Friend access keeps code outside this assembly and its
    ''' subclasses from calling the constructor directly.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        ' The builder goes straight to the base constructor, and nothing else happens here. All
        ' column values live in the row itself and are reached through Table. The one exception is
        ' MessageBuilderWizardArrivedStep, an auto-property with an ordinary backing field in this
        ' class rather than a column.
        MyBase.New(rb)
    End Sub

#End Region

    ''' <summary>
    ''' Boolean? gives each flag three states: True, False and Nothing. A VB If treats a Nothing
    ''' condition as False. However, = and &lt;&gt; return Nothing when either side is Nothing. So
    ''' "If row.ByDefaultSendEmailToUserOnError = False Then" skips its branch for a null column,
    ''' just as it does for True. Use GetValueOrDefault, as the CanUse properties do, when null must
    ''' mean False.
    ''' </summary>
    Public Property ByDefaultSendEmailToUserOnError As Boolean?
        Get
            ' Every column property follows this pattern. The getter reads through GetItemData and
            ' FENSALIXDataTypeConverter, and the setter writes through
            ' FENSALIXDataSetLibrary.SetRowItemData, both with the matching column member of
            ' Table. A new column property should use the same pair and its own column, or it will
            ' read and write differently from the rest of the row.
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ByDefaultSendEmailToUserOnErrorColumn))
        End Get
        Set(value As Boolean?)
            ' The setter passes the value straight to SetRowItemData and checks nothing itself.
            ' Any conversion, range handling or null handling therefore happens inside that
            ' helper, in the same way for every column in the class.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ByDefaultSendEmailToUserOnErrorColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No member of this class reads this flag or the other stored Can flags that follow. They are
    ''' plain column values with setters, unlike the computed CanUse properties near the end of the
    ''' class, which have no setters. Changing a stored Can flag therefore changes none of the
    ''' CanUse results.
    ''' </summary>
    Public Property CanAccessAdvancedEmailOptions As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CanAccessAdvancedEmailOptionsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanAccessAdvancedEmailOptionsColumn, value)
        End Set
    End Property

    Public Property CanChangeColumns As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CanChangeColumnsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanChangeColumnsColumn, value)
        End Set
    End Property

    Public Property CanModifyMessageData As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CanModifyMessageDataColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanModifyMessageDataColumn, value)
        End Set
    End Property

    Public Property CanModifyMessageTemplate As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CanModifyMessageTemplateColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanModifyMessageTemplateColumn, value)
        End Set
    End Property

    Public Property CanModifyProcessedMessages As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CanModifyProcessedMessagesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanModifyProcessedMessagesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No member here splits or parses this string. If several categories are kept in one value,
    ''' the separator is a convention held by the code that writes and reads it.
    ''' </summary>
    Public Property Categories As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
        End Set
    End Property

    Public Property CcMessageToUser As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.CcMessageToUserColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CcMessageToUserColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A nullable enum keeps Nothing apart from the enum's zero member, so "not set" and "set to
    ''' the first member" stay distinguishable. An enum can also hold a number that matches no named
    ''' member. Code that branches on this value, or on the other enum-typed properties in this
    ''' class, should keep a default path.
    ''' </summary>
    Public Property Chart3DOptions As Chart3DOptions?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Chart3DOptions?)(GetItemData(Table.Chart3DOptionsColumn))
        End Get
        Set(value As Chart3DOptions?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.Chart3DOptionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Colours are plain Integer? values, and nothing in this class converts or checks them, so the
    ''' encoding is an agreement between the code that writes and reads the column. Because Integer
    ''' is signed, a 32-bit colour with its top bit set appears here as a negative number.
    ''' </summary>
    Public Property ChartBackColour As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.ChartBackColourColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartBackColourColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps base-ten fractions exact, so 2.5 written here reads back as exactly 2.5. This
    ''' class fixes no unit for the value and sets no lower or upper limit on it.
    ''' </summary>
    Public Property ChartHeight As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.ChartHeightColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartHeightColumn, value)
        End Set
    End Property

    Public Property ChartPaletteID As ChartPalette?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ChartPalette?)(GetItemData(Table.ChartPaletteIDColumn))
        End Get
        Set(value As ChartPalette?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartPaletteIDColumn, value)
        End Set
    End Property

    Public Property ChartScaleColour As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.ChartScaleColourColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartScaleColourColumn, value)
        End Set
    End Property

    Public Property ChartShowAxisLabels As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ChartShowAxisLabelsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartShowAxisLabelsColumn, value)
        End Set
    End Property

    Public Property ChartShowAxisLines As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ChartShowAxisLinesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartShowAxisLinesColumn, value)
        End Set
    End Property

    Public Property ChartShowBorders As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ChartShowBordersColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartShowBordersColumn, value)
        End Set
    End Property

    Public Property ChartShowLegend As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ChartShowLegendColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartShowLegendColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This column is kept apart from ChartShowLegend, and nothing here falls back from one to the
    ''' other. A null here does not take on ChartShowLegend's value, and either can be True while
    ''' the other is False.
    ''' </summary>
    Public Property ChartShowLegendDashBoard As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ChartShowLegendDashBoardColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartShowLegendDashBoardColumn, value)
        End Set
    End Property

    Public Property ChartTypeID As ChartType?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ChartType?)(GetItemData(Table.ChartTypeIDColumn))
        End Get
        Set(value As ChartType?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChartTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The count is stored, not computed. No member of this class updates it, so it keeps whatever
    ''' value was last assigned until a caller writes a new one.
    ''' </summary>
    Public Property CountOfMessages As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.CountOfMessagesColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfMessagesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No setter in this class fills CreatedBy, CreatedDate, LastModifiedBy or LastModifiedDate.
    ''' Changing any other property leaves these four columns as they were, so any stamping of who
    ''' changed the row and when has to be done by the caller.
    ''' </summary>
    Public Property CreatedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Date? also carries the time of day. Two rows created at different times on the same day
    ''' therefore compare unequal unless .Value.Date is compared instead. A comparison with a null
    ''' side gives Nothing, which an If treats as False.
    ''' </summary>
    Public Property CreatedDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Only the identifier is stored. This class does not look up the row it refers to or check
    ''' that the row exists, and the same holds for every Guid? ID column in the class.
    ''' </summary>
    Public Property DashboardAlternateReportID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DashboardAlternateReportIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DashboardAlternateReportIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DataSourceCaption and DataSourceCaptionOverride are separate columns, and no member here
    ''' prefers the override when it is set. Any code that shows a caption must make that choice
    ''' itself. ReportName and ReportTitleOverride work the same way.
    ''' </summary>
    Public Property DataSourceCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceCaptionOverride As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionOverrideColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionOverrideColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This is a separate column from ReportDataViewID. Nothing here copies one into the other or
    ''' checks that they agree, so a row can carry two different view IDs.
    ''' </summary>
    Public Property DataSourceDataViewID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceDataViewIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceDataViewIDColumn, value)
        End Set
    End Property

    Public Property DataSourceDescription As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceDescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceDescriptionColumn, value)
        End Set
    End Property

    Public Property DataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataSourceName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This is a plain Integer? and plays no part in the ReportDataToUse property. That property is
    ''' worked out only from UseOnlineData and UseOfflineData, so changing this column leaves
    ''' ReportDataToUse unchanged.
    ''' </summary>
    Public Property DefaultDataSourceTypeToUse As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.DefaultDataSourceTypeToUseColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DefaultDataSourceTypeToUseColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The setter checks no range. A negative count, or a count larger than the number of columns
    ''' shown, is stored as given, and any clamping must happen where the value is used.
    ''' </summary>
    Public Property DefaultFrozenColumns As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.DefaultFrozenColumnsColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DefaultFrozenColumnsColumn, value)
        End Set
    End Property

    Public Property DocumentEditExternally As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.DocumentEditExternallyColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DocumentEditExternallyColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Byte? limits this value to 0 through 255. A wider Integer must be narrowed before it is
    ''' assigned, and CByte raises OverflowException for a value outside that range.
    ''' </summary>
    Public Property DocumentPriorityOrder As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.DocumentPriorityOrderColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DocumentPriorityOrderColumn, value)
        End Set
    End Property

    Public Property DocumentText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DocumentTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DocumentTextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DocumentTypeID and EmailFormatID share the TextFormat enum but are separate columns. Setting
    ''' one does not change the other, so a document and an email on the same row can hold different
    ''' formats.
    ''' </summary>
    Public Property DocumentTypeID As TextFormat?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TextFormat?)(GetItemData(Table.DocumentTypeIDColumn))
        End Get
        Set(value As TextFormat?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DocumentTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The To, CC and BCC texts are each held as one string. No member here splits them into
    ''' separate addresses or checks their form, so an empty or malformed entry is stored as given.
    ''' </summary>
    Public Property EmailBCCAddressText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailBCCAddressTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailBCCAddressTextColumn, value)
        End Set
    End Property

    Public Property EmailBodyText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailBodyTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailBodyTextColumn, value)
        End Set
    End Property

    Public Property EmailCCAddressText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailCCAddressTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailCCAddressTextColumn, value)
        End Set
    End Property

    Public Property EmailFormatID As TextFormat?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TextFormat?)(GetItemData(Table.EmailFormatIDColumn))
        End Get
        Set(value As TextFormat?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailFormatIDColumn, value)
        End Set
    End Property

    Public Property EmailFromAddress As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailFromAddressColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailFromAddressColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This has the same 0 to 255 range as DocumentPriorityOrder, because the type is Byte?.
    ''' </summary>
    Public Property EmailPriorityOrder As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.EmailPriorityOrderColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailPriorityOrderColumn, value)
        End Set
    End Property

    Public Property EmailSubject As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailSubjectColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailSubjectColumn, value)
        End Set
    End Property

    Public Property EmailToAddressText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailToAddressTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailToAddressTextColumn, value)
        End Set
    End Property

    Public Property ExcelExportSheetName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExcelExportSheetNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExcelExportSheetNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This column is typed String rather than Char. A delimiter of more than one character can
    ''' therefore be stored, and a caller that expects exactly one character must check the length
    ''' itself.
    ''' </summary>
    Public Property ExportColumnDelimiter As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExportColumnDelimiterColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportColumnDelimiterColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The extension is stored as given. Whether it includes a leading dot is not decided or made
    ''' consistent here.
    ''' </summary>
    Public Property ExportFileExtension As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExportFileExtensionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportFileExtensionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The format and the export options beside it (header, quotes, XML attribute and element
    ''' names) are independent columns. Choosing a format that does not use some of those options
    ''' leaves their stored values in place rather than clearing them.
    ''' </summary>
    Public Property ExportFormatID As ExportFormat?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ExportFormat?)(GetItemData(Table.ExportFormatIDColumn))
        End Get
        Set(value As ExportFormat?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportFormatIDColumn, value)
        End Set
    End Property

    Public Property ExportIncludeHeader As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ExportIncludeHeaderColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportIncludeHeaderColumn, value)
        End Set
    End Property

    Public Property ExportUseQuotes As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ExportUseQuotesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportUseQuotesColumn, value)
        End Set
    End Property

    Public Property ExportXMLAttributes As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.ExportXMLAttributesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportXMLAttributesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No check here makes sure the name is a valid XML element name. A value containing spaces, or
    ''' starting with a digit, is stored as given and would only fail when something builds XML from
    ''' it.
    ''' </summary>
    Public Property ExportXMLDocElementName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExportXMLDocElementNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportXMLDocElementNameColumn, value)
        End Set
    End Property

    Public Property ExportXMLRowElementName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExportXMLRowElementNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExportXMLRowElementNameColumn, value)
        End Set
    End Property

    Public Property GaugeFrameColour As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.GaugeFrameColourColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.GaugeFrameColourColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' VB arithmetic on Decimal? gives Nothing when either side is Nothing. For example, 1000D
    ''' multiplied by this value gives 1D when the column holds 0.001D, but Nothing when the column
    ''' is null, so a caller that needs a number must supply a default such as 1D.
    ''' </summary>
    Public Property GaugeMultiplyScaleLabelsBy As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.GaugeMultiplyScaleLabelsByColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.GaugeMultiplyScaleLabelsByColumn, value)
        End Set
    End Property

    Public Property HideMatrixStatColumnLabelWhenOnlyOneStat As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.HideMatrixStatColumnLabelWhenOnlyOneStatColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HideMatrixStatColumnLabelWhenOnlyOneStatColumn, value)
        End Set
    End Property

    Public Property IncludesSubreport As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IncludesSubreportColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IncludesSubreportColumn, value)
        End Set
    End Property

    Public Property IsAvailableFromCentralReports As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsAvailableFromCentralReportsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsAvailableFromCentralReportsColumn, value)
        End Set
    End Property

    Public Property IsAvailableFromDashBoards As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsAvailableFromDashBoardsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsAvailableFromDashBoardsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsChart is one of the only two flags that enable CanUseDrillThrough. It does not count
    ''' toward CanUseSubReports.
    ''' </summary>
    Public Property IsChart As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsChartColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsChartColumn, value)
        End Set
    End Property

    Public Property IsDocument As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsDocumentColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsDocumentColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsEmail counts toward CanUseSubReports. It counts toward CanUseAttachment only when
    ''' IsMessage is also True.
    ''' </summary>
    Public Property IsEmail As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsEmailColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsEmailColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsEnvelope counts toward CanUseSubReports. Like IsEmail, it counts toward CanUseAttachment
    ''' only when IsMessage is True.
    ''' </summary>
    Public Property IsEnvelope As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsEnvelopeColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsEnvelopeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' None of the CanUse properties read this flag, so an export row's drill-through and
    ''' sub-report answers depend only on its other flags.
    ''' </summary>
    Public Property IsExport As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsExportColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsExportColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No member of this class reads IsFixed, IsSampleReport, IsLinkedToApplicationScreens or
    ''' IsLinkedToDataSourceScreens. They are stored flags whose effect lies wholly with callers.
    ''' </summary>
    Public Property IsFixed As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsGrid counts toward CanUseSubReports but not toward CanUseDrillThrough.
    ''' </summary>
    Public Property IsGrid As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsGridColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsGridColumn, value)
        End Set
    End Property

    Public Property IsLinkedToApplicationScreens As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsLinkedToApplicationScreensColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLinkedToApplicationScreensColumn, value)
        End Set
    End Property

    Public Property IsLinkedToDataSourceScreens As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsLinkedToDataSourceScreensColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLinkedToDataSourceScreensColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' CanUseAttachment requires this flag together with IsEmail or IsEnvelope. It plays no part in
    ''' CanUseSubReports.
    ''' </summary>
    Public Property IsMessage As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsMessageColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsMessageColumn, value)
        End Set
    End Property

    Public Property IsNotification As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsNotificationColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsNotificationColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsPaper enables CanUseDrillThrough, and also CanUseSubReports when ReportTypeID is not
    ''' Aggregated. A null counts as False in both.
    ''' </summary>
    Public Property IsPaper As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsPaperColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsPaperColumn, value)
        End Set
    End Property

    Public Property IsReport As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsReportColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsReportColumn, value)
        End Set
    End Property

    Public Property IsSampleReport As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsSampleReportColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSampleReportColumn, value)
        End Set
    End Property

    Public Property IsSMS As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsSMSColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSMSColumn, value)
        End Set
    End Property

    Public Property IsTeams As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsTeamsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsTeamsColumn, value)
        End Set
    End Property

    Public Property LabelFieldHeight As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.LabelFieldHeightColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LabelFieldHeightColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property LastSnapshotTime As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastSnapshotTimeColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastSnapshotTimeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' LinkedReportDatabase and LinkedReportID are separate columns. Either one can be set while
    ''' the other is null, and nothing here checks that they are set together.
    ''' </summary>
    Public Property LinkedReportDatabase As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LinkedReportDatabaseColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkedReportDatabaseColumn, value)
        End Set
    End Property

    Public Property LinkedReportID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.LinkedReportIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkedReportIDColumn, value)
        End Set
    End Property

    Public Property MatrixOrientationID As MatrixOrientation?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of MatrixOrientation?)(GetItemData(Table.MatrixOrientationIDColumn))
        End Get
        Set(value As MatrixOrientation?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MatrixOrientationIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A comparison against a null limit gives Nothing. For example, "500 &gt;
    ''' row.MaxRowLimitForChart" is Nothing when the column is null, so an If on it takes the False
    ''' branch and no limit is applied. When the column holds 400, the same test is True.
    ''' </summary>
    Public Property MaxRowLimitForChart As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.MaxRowLimitForChartColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxRowLimitForChartColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This limit is separate from MaxRowLimitForChart, and neither one falls back to the other
    ''' when it is null.
    ''' </summary>
    Public Property MaxRowLimitForReport As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.MaxRowLimitForReportColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxRowLimitForReportColumn, value)
        End Set
    End Property

    Public Property MessageRecordingOptionID As MessageRecordingOption?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of MessageRecordingOption?)(GetItemData(Table.MessageRecordingOptionIDColumn))
        End Get
        Set(value As MessageRecordingOption?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MessageRecordingOptionIDColumn, value)
        End Set
    End Property

    Public Property PaperDataRegionTypeID As PaperDataRegion?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of PaperDataRegion?)(GetItemData(Table.PaperDataRegionTypeIDColumn))
        End Get
        Set(value As PaperDataRegion?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperDataRegionTypeIDColumn, value)
        End Set
    End Property

    Public Property PaperHasGrandTotals As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.PaperHasGrandTotalsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperHasGrandTotalsColumn, value)
        End Set
    End Property

    Public Property PaperHasHeading As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.PaperHasHeadingColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperHasHeadingColumn, value)
        End Set
    End Property

    Public Property PaperHeadingSpace As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.PaperHeadingSpaceColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperHeadingSpaceColumn, value)
        End Set
    End Property

    Public Property PaperIndent As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.PaperIndentColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperIndentColumn, value)
        End Set
    End Property

    Public Property PaperLastPageNotes As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.PaperLastPageNotesColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperLastPageNotesColumn, value)
        End Set
    End Property

    Public Property PaperLayoutCustom As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.PaperLayoutCustomColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperLayoutCustomColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The value is typed Byte? rather than an enum, so the compiler does not tie each number to a
    ''' name. Any value from 0 to 255 is stored without complaint. The same holds for TitleAlignID
    ''' and TitleCaseID.
    ''' </summary>
    Public Property PaperLayoutOptionID As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.PaperLayoutOptionIDColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperLayoutOptionIDColumn, value)
        End Set
    End Property

    Public Property PaperRepeatLabelsOnAllHeadings As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.PaperRepeatLabelsOnAllHeadingsColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperRepeatLabelsOnAllHeadingsColumn, value)
        End Set
    End Property

    Public Property PaperReportTemplateName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.PaperReportTemplateNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperReportTemplateNameColumn, value)
        End Set
    End Property

    Public Property PaperShowLines As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.PaperShowLinesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperShowLinesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The value is typed Integer?, not Boolean?, so any whole number can be stored, including
    ''' negatives. This class gives no meaning to particular values, and the same holds for
    ''' PaperStartNewPageOnHeading.
    ''' </summary>
    Public Property PaperShowTotalsOnHeading As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.PaperShowTotalsOnHeadingColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperShowTotalsOnHeadingColumn, value)
        End Set
    End Property

    Public Property PaperStartNewPageOnHeading As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.PaperStartNewPageOnHeadingColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PaperStartNewPageOnHeadingColumn, value)
        End Set
    End Property

    Public Property PersonDataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.PersonDataSourceIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PersonDataSourceIDColumn, value)
        End Set
    End Property

    Public Property PersonDataSourceLinkID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.PersonDataSourceLinkIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PersonDataSourceLinkIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This is typed As Object, so any value can be stored here. GetPrintableItem returns the value
    ''' only when it implements ICCCPrintableItem, and Nothing otherwise.
    ''' </summary>
    Public Property PrintableItem As Object
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Object)(GetItemData(Table.PrintableItemColumn))
        End Get
        Set(value As Object)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PrintableItemColumn, value)
        End Set
    End Property

    Public Property RDLUpdateDataSetsAndDataSources As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.RDLUpdateDataSetsAndDataSourcesColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RDLUpdateDataSetsAndDataSourcesColumn, value)
        End Set
    End Property

    Public Property ReportDataViewID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportDataViewIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Guid? lets a row exist before it has an ID. Nothing in this class assigns one, so a new row
    ''' reads Nothing here until a caller sets it.
    ''' </summary>
    Public Property ReportID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This is a separate column from ReportID. Nothing here checks that the two differ or that the
    ''' report it names exists.
    ''' </summary>
    Public Property ReportIDToReplace As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportIDToReplaceColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDToReplaceColumn, value)
        End Set
    End Property

    Public Property ReportName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ReportSourceURL, SQLReportServer and SQLReportPath are stored independently of this value.
    ''' Changing the source does not clear the columns that belong to a different source.
    ''' </summary>
    Public Property ReportSourceID As ReportSource?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ReportSource?)(GetItemData(Table.ReportSourceIDColumn))
        End Get
        Set(value As ReportSource?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportSourceIDColumn, value)
        End Set
    End Property

    Public Property ReportSourceURL As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportSourceURLColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportSourceURLColumn, value)
        End Set
    End Property

    Public Property ReportTitleOverride As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportTitleOverrideColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportTitleOverrideColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Aggregated here turns CanUseSubReports off whatever the kind flags say. A null value is
    ''' compared as the enum's zero member.
    ''' </summary>
    Public Property ReportTypeID As ReportType?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ReportType?)(GetItemData(Table.ReportTypeIDColumn))
        End Get
        Set(value As ReportType?)
            ' The CanUse properties are computed afresh on every read, not cached. Assigning
            ' Aggregated here turns CanUseSubReports off on the very next read, with no refresh
            ' step.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This setter does not compare against ScaleRangeMinimumValue, so keeping the minimum at or
    ''' below the maximum is up to the caller.
    ''' </summary>
    Public Property ScaleRangeMaximumValue As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.ScaleRangeMaximumValueColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScaleRangeMaximumValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This setter does not compare against ScaleRangeMaximumValue, so either value can be stored
    ''' first.
    ''' </summary>
    Public Property ScaleRangeMinimumValue As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.ScaleRangeMinimumValueColumn))
        End Get
        Set(value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScaleRangeMinimumValueColumn, value)
        End Set
    End Property

    Public Property ScreenContext As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScreenContextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenContextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This has the same 0 to 255 range as the other priority orders, because the type is Byte?.
    ''' </summary>
    Public Property SMSPriorityOrder As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.SMSPriorityOrderColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSPriorityOrderColumn, value)
        End Set
    End Property

    Public Property SMSRecipientText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SMSRecipientTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSRecipientTextColumn, value)
        End Set
    End Property

    Public Property SMSText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SMSTextColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSTextColumn, value)
        End Set
    End Property

    Public Property SQLReportPath As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportPathColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportPathColumn, value)
        End Set
    End Property

    Public Property SQLReportServer As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportServerColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportServerColumn, value)
        End Set
    End Property

    Public Property TitleAlignID As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.TitleAlignIDColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleAlignIDColumn, value)
        End Set
    End Property

    Public Property TitleBackColour As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.TitleBackColourColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleBackColourColumn, value)
        End Set
    End Property

    Public Property TitleCaseID As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.TitleCaseIDColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleCaseIDColumn, value)
        End Set
    End Property

    Public Property TitleFontColour As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.TitleFontColourColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleFontColourColumn, value)
        End Set
    End Property

    Public Property TitleFontName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TitleFontNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleFontNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Short? holds whole numbers from -32768 to 32767, so a fractional font size must be converted
    ''' first. CShort rounds halves to the nearest even number: CShort(10.5) gives 10, and
    ''' CShort(11.5) gives 12.
    ''' </summary>
    Public Property TitleFontSize As Short?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Short?)(GetItemData(Table.TitleFontSizeColumn))
        End Get
        Set(value As Short?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleFontSizeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Bold, italic and underline are three independent columns, and each can be null on its own.
    ''' Code that builds a font style from them has to decide what a null means for each one.
    ''' </summary>
    Public Property TitleIsBold As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.TitleIsBoldColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleIsBoldColumn, value)
        End Set
    End Property

    Public Property TitleIsItalic As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.TitleIsItalicColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleIsItalicColumn, value)
        End Set
    End Property

    Public Property TitleIsUnderline As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.TitleIsUnderlineColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TitleIsUnderlineColumn, value)
        End Set
    End Property

    Public Property Tooltip As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TooltipColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TooltipColumn, value)
        End Set
    End Property

    Public Property UseCollapsibleHeadingsByDefault As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseCollapsibleHeadingsByDefaultColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseCollapsibleHeadingsByDefaultColumn, value)
        End Set
    End Property

    Public Property UseDocumentDiary As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseDocumentDiaryColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseDocumentDiaryColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UseGlobalSignature and UseUserSignatureByDefault are stored separately, and both can be True
    ''' at once. Nothing in this class makes them exclusive.
    ''' </summary>
    Public Property UseGlobalSignature As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseGlobalSignatureColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseGlobalSignatureColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ReportDataToUse reads UseOfflineData and UseOnlineData as a pair, so setting one alone can
    ''' change what that property reports. For example, True and True reads as OnlineOrOffline, but
    ''' setting UseOfflineData to False makes it read as Online.
    ''' </summary>
    Public Property UseOfflineData As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseOfflineDataColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseOfflineDataColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A null here reads as False in ReportDataToUse. If UseOfflineData is also not True, the row
    ''' still reports Online.
    ''' </summary>
    Public Property UseOnlineData As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseOnlineDataColumn))
        End Get
        Set(value As Boolean?)
            ' Writing this property directly, rather than through ReportDataToUse, leaves
            ' UseOfflineData untouched. That column can stay null, and ReportDataToUse then reads
            ' the null as False.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseOnlineDataColumn, value)
        End Set
    End Property

    Public Property UseUserSignatureByDefault As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UseUserSignatureByDefaultColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UseUserSignatureByDefaultColumn, value)
        End Set
    End Property

    ' Used to return the data to use from the combination of database columns.
    Property ReportDataToUse As ReportDataToUse
        Get
            ' Each flag is read with GetValueOrDefault, so a null column counts as False. Only
            ' online False with offline True gives Offline, and only both True gives
            ' OnlineOrOffline. Every other pair gives Online, including both False and both null.
            ' For example, online Nothing with offline True returns Offline, because Nothing reads
            ' as False.
            If UseOnlineData.GetValueOrDefault() = False AndAlso UseOfflineData.GetValueOrDefault() = True Then
                ' If online is set to false and offline to true, we can only ever use offline data
                Return TorbeRel.VallaDor.ReportDataToUse.Offline
            ElseIf UseOnlineData.GetValueOrDefault() AndAlso UseOfflineData.GetValueOrDefault() Then
                ' Can use online or offline data
                Return TorbeRel.VallaDor.ReportDataToUse.OnlineOrOffline
            Else
                ' If online is true and offline is false, we can only ever use online data
                Return TorbeRel.VallaDor.ReportDataToUse.Online
            End If
        End Get
        Set(value As ReportDataToUse)
            ' The setter always writes both columns, so after any assignment neither column is
            ' null and reading back gives the same member for the three named values. Reading and
            ' then writing back does not always keep the stored pair: False and False reads as
            ' Online, and writing Online back stores True and False.
            If value = ReportDataToUse.Offline Then
                ' Between this write and the next, the pair is mixed. For example, a row stored as
                ' Online holds True and False; after this line both are False, which still reads
                ' as Online. Only the next line turns it into Offline.
                UseOnlineData = False
                UseOfflineData = True
            ElseIf value = ReportDataToUse.OnlineOrOffline Then
                ' Both True is the only stored pair that reads back as OnlineOrOffline.
                UseOnlineData = True
                ' When the row was Offline (False and True), the line before this already produces
                ' True and True. This line changes something only when the previous offline value
                ' was False or null.
                UseOfflineData = True
            Else
                ' This branch takes Online and also any enum value other than Offline and
                ' OnlineOrOffline, so an unnamed value is stored as online only.
                UseOnlineData = True
                ' When the row was Offline, the line before this briefly leaves True and True,
                ' which reads as OnlineOrOffline. This line then clears the offline flag, so the
                ' pair ends at True and False.
                UseOfflineData = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only IsPaper and IsChart decide this, so a grid or document row with neither flag set gets
    ''' False. A null flag counts as False.
    ''' </summary>
    ReadOnly Property CanUseDrillThrough As Boolean
        Get
            ' For example, with IsPaper null and IsChart True, the test becomes False OrElse True,
            ' which gives True. With both null it becomes False OrElse False, which gives False.
            Return (IsPaper.GetValueOrDefault() = True OrElse IsChart.GetValueOrDefault() = True)
        End Get
    End Property

    ''' <summary>
    ''' IsMessage must be True, and so must at least one of IsEmail or IsEnvelope. SMS, notification
    ''' and Teams rows get False. IsEmail True with IsMessage null still gives False, because a null
    ''' flag reads as False.
    ''' </summary>
    ReadOnly Property CanUseAttachment As Boolean
        Get
            ' AndAlso short-circuits, so IsEmail and IsEnvelope are only read when IsMessage is
            ' True. For example, with IsMessage True, IsEmail null and IsEnvelope True, the result
            ' is True AndAlso (False OrElse True), which gives True.
            Return IsMessage.GetValueOrDefault() AndAlso (IsEmail.GetValueOrDefault() OrElse IsEnvelope.GetValueOrDefault())
        End Get
    End Property

    ''' <summary>
    ''' A report can only use sub reports if not aggregated
    ''' and it is a grid, paper, document, email, SMS, notification, envelope or Teams report
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property CanUseSubReports As Boolean
        Get
            ' A null ReportTypeID compares as the enum's zero member through GetValueOrDefault, so
            ' it passes the first test unless Aggregated is that member. After that, any one of
            ' the eight flags is enough. IsChart, IsExport, IsReport and IsMessage do not count on
            ' their own, so a chart or export row with none of the listed flags gets False. A null
            ' flag counts as False.
            Return ReportTypeID.GetValueOrDefault() <> ReportType.Aggregated AndAlso (IsGrid.GetValueOrDefault() OrElse IsPaper.GetValueOrDefault() OrElse IsDocument.GetValueOrDefault() OrElse IsEmail.GetValueOrDefault() OrElse IsSMS.GetValueOrDefault() OrElse IsNotification.GetValueOrDefault() OrElse IsEnvelope.GetValueOrDefault() OrElse IsTeams.GetValueOrDefault())
        End Get
    End Property

    ''' <summary>
    ''' Set this column to the name of the property or field returning the ICCCPrintableItem
    ''' This is used to display show print options
    ''' </summary>
    ReadOnly Property GetPrintableItem As ICCCPrintableItem
        Get

            ' This reads the raw column through the row indexer rather than the PrintableItem
            ' property, so the shared converter is not involved. A null column comes back as
            ' DBNull.Value, which TryCast turns into Nothing. So does any stored object that does
            ' not implement ICCCPrintableItem, so callers must check for Nothing.
            Return TryCast(Me(Table.PrintableItemColumn), ICCCPrintableItem)
        End Get
    End Property

    ''' <summary>
    ''' This is set when a message prompts the user to build a report
    ''' from within the wizard
    ''' We need to know which step to return to when control
    ''' returns to the message which called it
    ''' </summary>
    Property MessageBuilderWizardArrivedStep As MessageWizardArrivedStep?

End Class
