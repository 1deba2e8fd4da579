Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceCommon

''' <summary>
''' Typed table for the report catalogue, one row per report, keyed by ReportID. InitClass
''' creates the columns and InitVars rebinds the fields to them, and both must list the same
''' names, identifiers, ColumnType values and DBIsRequired flags. DebuggerStepThrough makes Step
''' Into pass over these members while debugging.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_ReportDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ReportRow, FENSALIX_ReportDataTableAdapter)
    
    ''' <summary>
    ''' Boolean, DBIsRequired True. Its Table reference is the one InitVars tests before
    ''' rebinding any column, so InitClass must keep creating it.
    ''' </summary>
    Private columnByDefaultSendEmailToUserOnError As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCanAccessAdvancedEmailOptions As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCanChangeColumns As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCanModifyMessageData As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCanModifyMessageTemplate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCanModifyProcessedMessages As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 255 characters, optional. Its getter looks the column up again by name
    ''' when needed.
    ''' </summary>
    Private columnCategories As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnCcMessageToUser As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnChart3DOptions As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer colour, optional.
    ''' </summary>
    Private columnChartBackColour As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnChartHeight As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnChartPaletteID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer colour, optional.
    ''' </summary>
    Private columnChartScaleColour As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnChartShowAxisLabels As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnChartShowAxisLines As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnChartShowBorders As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnChartShowLegend As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnChartShowLegendDashBoard As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnChartTypeID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, optional, with ColumnType 5 where most columns have 1.
    ''' </summary>
    Private columnCountOfMessages As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 50 characters, optional.
    ''' </summary>
    Private columnCreatedBy As FENSALIXDataColumn
    
    ''' <summary>
    ''' Date, optional.
    ''' </summary>
    Private columnCreatedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional. No constraint in this table ties it to another report row.
    ''' </summary>
    Private columnDashboardAlternateReportID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 128 characters, optional, with ColumnType 2.
    ''' </summary>
    Private columnDataSourceCaption As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 255 characters, optional.
    ''' </summary>
    Private columnDataSourceCaptionOverride As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional. Its name pairs it with
    ''' LinkFENSALIX_ReportToFENSALIX_DataView_DataSourceDataViewID.
    ''' </summary>
    Private columnDataSourceDataViewID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 4000 characters, optional, with ColumnType 5.
    ''' </summary>
    Private columnDataSourceDescription As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 128 characters, optional, with ColumnType 2.
    ''' </summary>
    Private columnDataSourceName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, DBIsRequired True. Its getter returns the field directly.
    ''' </summary>
    Private columnDefaultDataSourceTypeToUse As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, optional.
    ''' </summary>
    Private columnDefaultFrozenColumns As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnDocumentEditExternally As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnDocumentPriorityOrder As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnDocumentText As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnDocumentTypeID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnEmailBCCAddressText As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnEmailBodyText As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnEmailCCAddressText As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnEmailFormatID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 100 characters, optional.
    ''' </summary>
    Private columnEmailFromAddress As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnEmailPriorityOrder As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 256 characters, optional.
    ''' </summary>
    Private columnEmailSubject As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnEmailToAddressText As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 31 characters, optional.
    ''' </summary>
    Private columnExcelExportSheetName As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 5 characters, optional.
    ''' </summary>
    Private columnExportColumnDelimiter As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 8 characters, optional.
    ''' </summary>
    Private columnExportFileExtension As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnExportFormatID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnExportIncludeHeader As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnExportUseQuotes As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnExportXMLAttributes As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 100 characters, optional.
    ''' </summary>
    Private columnExportXMLDocElementName As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 100 characters, optional.
    ''' </summary>
    Private columnExportXMLRowElementName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer colour, optional.
    ''' </summary>
    Private columnGaugeFrameColour As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnGaugeMultiplyScaleLabelsBy As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnHideMatrixStatColumnLabelWhenOnlyOneStat As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnIncludesSubreport As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnIsAvailableFromCentralReports As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnIsAvailableFromDashBoards As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True, like the other Is flags below except the two IsLinkedTo
    ''' columns.
    ''' </summary>
    Private columnIsChart As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsDocument is a Boolean with DBIsRequired True, so its getter returns this field with no
    ''' lookup by name. After a rebind that finds no IsDocument column, the field and the getter
    ''' both yield Nothing.
    ''' </summary>
    Private columnIsDocument As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsEmail is created with GetType(Boolean) in InitClass and given DBIsRequired True again in
    ''' InitVars. Both places pass the same identifier for it, and a change in one must be copied to
    ''' the other.
    ''' </summary>
    Private columnIsEmail As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsEnvelope is a required Boolean. The Envelope link identifiers further down are separate
    ''' Shared Guid values and neither read nor write this column.
    ''' </summary>
    Private columnIsEnvelope As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsExport is a required Boolean that sits between IsEnvelope and IsFixed in both InitClass
    ''' and InitVars. Keeping that order makes the two lists easy to compare line against line.
    ''' </summary>
    Private columnIsExport As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsFixed is a required Boolean. No AllowDBNull is set for it, so at table level a row can
    ''' still hold DBNull here, even though DBIsRequired is True.
    ''' </summary>
    Private columnIsFixed As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsGrid is a required Boolean. Its getter gives back the column object, not a row's value, so
    ''' callers read a flag with row(table.IsGridColumn).
    ''' </summary>
    Private columnIsGrid As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean but optional, unlike most Is flags. Its getter therefore looks the column up
    ''' again by name.
    ''' </summary>
    Private columnIsLinkedToApplicationScreens As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean and optional, like IsLinkedToApplicationScreens.
    ''' </summary>
    Private columnIsLinkedToDataSourceScreens As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsMessage is a required Boolean that InitClass creates right after the two optional
    ''' IsLinkedTo columns. It goes back to the direct-return getter pattern.
    ''' </summary>
    Private columnIsMessage As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsNotification is a required Boolean. A row's value in it is typed Boolean or DBNull,
    ''' because the column is built with GetType(Boolean) and AllowDBNull keeps its default.
    ''' </summary>
    Private columnIsNotification As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsPaper is a required Boolean. The Paper columns further down are separate columns with
    ''' their own types, and some of them are Integer rather than Boolean.
    ''' </summary>
    Private columnIsPaper As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsReport is a required Boolean, distinct from ReportID, ReportName and the other Report
    ''' columns, which hold keys and text.
    ''' </summary>
    Private columnIsReport As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsSampleReport is a required Boolean that is bound, restated and returned in the same way as
    ''' the other Is flags.
    ''' </summary>
    Private columnIsSampleReport As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsSMS is a required Boolean. The SMS text and priority columns further down are optional,
    ''' unlike this flag.
    ''' </summary>
    Private columnIsSMS As FENSALIXDataColumn
    
    ''' <summary>
    ''' IsTeams is the last of the Is flags in creation order. InitClass creates the optional
    ''' Integer column LabelFieldHeight straight after it.
    ''' </summary>
    Private columnIsTeams As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, optional.
    ''' </summary>
    Private columnLabelFieldHeight As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 50 characters, optional.
    ''' </summary>
    Private columnLastModifiedBy As FENSALIXDataColumn
    
    ''' <summary>
    ''' Date, optional.
    ''' </summary>
    Private columnLastModifiedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Date, optional, with ColumnType 2.
    ''' </summary>
    Private columnLastSnapshotTime As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 128 characters, optional.
    ''' </summary>
    Private columnLinkedReportDatabase As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional.
    ''' </summary>
    Private columnLinkedReportID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnMatrixOrientationID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, optional.
    ''' </summary>
    Private columnMaxRowLimitForChart As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, optional.
    ''' </summary>
    Private columnMaxRowLimitForReport As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnMessageRecordingOptionID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnPaperDataRegionTypeID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnPaperHasGrandTotals As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnPaperHasHeading As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnPaperHeadingSpace As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnPaperIndent As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnPaperLastPageNotes As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnPaperLayoutCustom As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnPaperLayoutOptionID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnPaperRepeatLabelsOnAllHeadings As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 50 characters, optional.
    ''' </summary>
    Private columnPaperReportTemplateName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnPaperShowLines As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, not Boolean, and optional.
    ''' </summary>
    Private columnPaperShowTotalsOnHeading As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, not Boolean, and optional.
    ''' </summary>
    Private columnPaperStartNewPageOnHeading As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional.
    ''' </summary>
    Private columnPersonDataSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional.
    ''' </summary>
    Private columnPersonDataSourceLinkID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Object, optional, with ColumnType 5.
    ''' </summary>
    Private columnPrintableItem As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnRDLUpdateDataSetsAndDataSources As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional. Its name pairs it with
    ''' LinkFENSALIX_ReportToFENSALIX_DataView_ReportDataViewID.
    ''' </summary>
    Private columnReportDataViewID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid primary key. It is the only column with AllowDBNull False.
    ''' </summary>
    Private columnReportID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Guid, optional.
    ''' </summary>
    Private columnReportIDToReplace As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 100 characters, DBIsRequired True.
    ''' </summary>
    Private columnReportName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer, DBIsRequired True.
    ''' </summary>
    Private columnReportSourceID As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 8000 characters, optional.
    ''' </summary>
    Private columnReportSourceURL As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 255 characters, optional.
    ''' </summary>
    Private columnReportTitleOverride As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnReportTypeID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnScaleRangeMaximumValue As FENSALIXDataColumn
    
    ''' <summary>
    ''' Decimal, optional.
    ''' </summary>
    Private columnScaleRangeMinimumValue As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 1000 characters, optional.
    ''' </summary>
    Private columnScreenContext As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnSMSPriorityOrder As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 256 characters, optional.
    ''' </summary>
    Private columnSMSRecipientText As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnSMSText As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 255 characters, optional.
    ''' </summary>
    Private columnSQLReportPath As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 255 characters, optional.
    ''' </summary>
    Private columnSQLReportServer As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnTitleAlignID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer colour, optional.
    ''' </summary>
    Private columnTitleBackColour As FENSALIXDataColumn
    
    ''' <summary>
    ''' Byte from 0 to 255, optional.
    ''' </summary>
    Private columnTitleCaseID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Integer colour, optional.
    ''' </summary>
    Private columnTitleFontColour As FENSALIXDataColumn
    
    ''' <summary>
    ''' String of up to 32 characters, optional.
    ''' </summary>
    Private columnTitleFontName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Short from -32768 to 32767, optional.
    ''' </summary>
    Private columnTitleFontSize As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True.
    ''' </summary>
    Private columnTitleIsBold As FENSALIXDataColumn
    
    ''' <summary>
    ''' TitleIsItalic is a Boolean with DBIsRequired True, like TitleIsBold above it. Its getter
    ''' returns the field directly.
    ''' </summary>
    Private columnTitleIsItalic As FENSALIXDataColumn
    
    ''' <summary>
    ''' TitleIsUnderline is a Boolean with DBIsRequired True and closes the group of three Title
    ''' style flags. Tooltip, which follows, is an optional string.
    ''' </summary>
    Private columnTitleIsUnderline As FENSALIXDataColumn
    
    ''' <summary>
    ''' String with no length limit, optional.
    ''' </summary>
    Private columnTooltip As FENSALIXDataColumn
    
    ''' <summary>
    ''' Boolean, DBIsRequired True, like the other Use flags that follow.
    ''' </summary>
    Private columnUseCollapsibleHeadingsByDefault As FENSALIXDataColumn
    
    ''' <summary>
    ''' UseDocumentDiary is a Boolean with DBIsRequired True. Its getter returns the field as
    ''' InitClass or the last InitVars rebind left it.
    ''' </summary>
    Private columnUseDocumentDiary As FENSALIXDataColumn
    
    ''' <summary>
    ''' UseGlobalSignature is a Boolean with DBIsRequired True. It is independent of
    ''' UseUserSignatureByDefault, and nothing in this table ties the two flags together.
    ''' </summary>
    Private columnUseGlobalSignature As FENSALIXDataColumn
    
    ''' <summary>
    ''' UseOfflineData is a Boolean with DBIsRequired True. No constraint in this table stops a row
    ''' from having both it and UseOnlineData True, or both False.
    ''' </summary>
    Private columnUseOfflineData As FENSALIXDataColumn
    
    ''' <summary>
    ''' UseOnlineData is a Boolean with DBIsRequired True. It is created right after UseOfflineData
    ''' and carries its own identifier.
    ''' </summary>
    Private columnUseOnlineData As FENSALIXDataColumn
    
    ''' <summary>
    ''' UseUserSignatureByDefault is the last column InitClass adds. It is also the last block in
    ''' InitVars, just before the primary key constraint is added.
    ''' </summary>
    Private columnUseUserSignatureByDefault As FENSALIXDataColumn
    
    ''' <summary>
    ''' Overrides the column-change hook but adds nothing. It forwards e unchanged, so a change to
    ''' any column here, such as setting IsChart on a row, is handled only by the base classes.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Calling MyBase keeps whatever the base classes do when a column value changes. Without
        ' this call, that handling would be skipped for every column of this table.
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend, so only code in this assembly can create the table. InitClass runs straight
    ''' after the base constructor, so all columns and the key exist before the instance is
    ''' returned.
    ''' </summary>
    Friend Sub New()
        ' Passes the name FENSALIX_Report to the base constructor. The lookups in InitVars and in
        ' the optional getters go by column name only, so they do not depend on this string.
        MyBase.New("FENSALIX_Report")
        ' Until InitClass returns, every column field is still Nothing and no primary key exists.
        ' No getter and no FindByReportID call works before this line completes.
        Me.InitClass()
    End Sub
    
    ''' <summary>
    ''' Fixed identifier for this table. Guid is a value type, so each call returns an equal
    ''' value built anew. Compare it by value, never by reference.
    ''' </summary>
    Public overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' The text is parsed into a Guid on every read, so two reads compare equal with = or
            ' Equals. Changing this text would give the table a different identifier wherever code
            ' compares it.
            Return New System.Guid("6f43e926-872a-4718-8c92-91da3e66ab60")
        End Get
    End Property
    
    Public ReadOnly Property ByDefaultSendEmailToUserOnErrorColumn() As FENSALIXDataColumn
        Get
            ' Required columns return the field directly, with no lookup by name. If the field
            ' is Nothing or points into another table, the caller receives exactly that. These
            ' columns therefore have to stay in the table for the getter to be of use. Every
            ' getter whose column has DBIsRequired True follows this pattern.
            Return Me.columnByDefaultSendEmailToUserOnError
        End Get
    End Property
    
    Public ReadOnly Property CanAccessAdvancedEmailOptionsColumn() As FENSALIXDataColumn
        Get
            ' Returns the column object, not a row value. Callers read a row's flag with
            ' row(table.CanAccessAdvancedEmailOptionsColumn), which works only while this field
            ' points at a column of that row's table.
            Return Me.columnCanAccessAdvancedEmailOptions
        End Get
    End Property
    
    Public ReadOnly Property CanChangeColumnsColumn() As FENSALIXDataColumn
        Get
            ' This is the same object InitClass added to Columns, unless InitVars later rebound
            ' the field to another column named CanChangeColumns.
            Return Me.columnCanChangeColumns
        End Get
    End Property
    
    Public ReadOnly Property CanModifyMessageDataColumn() As FENSALIXDataColumn
        Get
            ' Nothing checks the column's Table here. If CanModifyMessageData has since been
            ' removed from this table, the caller still receives that removed column object, and
            ' its Table is then Nothing.
            Return Me.columnCanModifyMessageData
        End Get
    End Property
    
    Public ReadOnly Property CanModifyMessageTemplateColumn() As FENSALIXDataColumn
        Get
            ' No caching or lookup happens, so each read of this property costs a single field
            ' read.
            Return Me.columnCanModifyMessageTemplate
        End Get
    End Property
    
    Public ReadOnly Property CanModifyProcessedMessagesColumn() As FENSALIXDataColumn
        Get
            ' Required flag, returned as the field stands. Code that needs a non-Nothing column
            ' must rely on InitClass having created CanModifyProcessedMessages and on no later
            ' rebind having dropped it.
            Return Me.columnCanModifyProcessedMessages
        End Get
    End Property
    
    Public ReadOnly Property CategoriesColumn() As FENSALIXDataColumn
        Get
            ' Optional columns are looked up again by name when the cached field is Nothing or
            ' belongs to another table. This covers a field that InitVars left unbound because
            ' the column was missing at that time. The found column is stored back in the
            ' field, so later calls skip the lookup while it stays in this table. Every getter
            ' whose column has DBIsRequired False follows this pattern.
            If Me.columnCategories Is Nothing OrElse Not Object.ReferenceEquals(Me.columnCategories.Table, Me) Then Me.columnCategories = Me.FindColumn("Categories", True)
            ' After the If, the field holds either the column already bound to this table or
            ' whatever FindColumn returned. That same object is kept for the next call.
            Return Me.columnCategories
        End Get
    End Property
    
    Public ReadOnly Property CcMessageToUserColumn() As FENSALIXDataColumn
        Get
            ' CcMessageToUser follows the required pattern. A rebind that cannot find the name
            ' leaves Nothing here for good, because nothing in this class looks the name up again.
            Return Me.columnCcMessageToUser
        End Get
    End Property
    
    Public ReadOnly Property Chart3DOptionsColumn() As FENSALIXDataColumn
        Get
            ' OrElse stops evaluation when the field is Nothing, so .Table is never read on a
            ' Nothing reference. With Or instead, a Nothing field would throw before the lookup
            ' could run.
            If Me.columnChart3DOptions Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChart3DOptions.Table, Me) Then Me.columnChart3DOptions = Me.FindColumn("Chart3DOptions", True)
            ' The returned column belongs to this table whenever the If found it bound, or when
            ' the lookup supplied one from Columns.
            Return Me.columnChart3DOptions
        End Get
    End Property
    
    Public ReadOnly Property ChartBackColourColumn() As FENSALIXDataColumn
        Get
            ' A table fresh from the constructor already has ChartBackColour bound by InitClass,
            ' so Table is Me and the If does nothing. The name lookup runs only after the column
            ' leaves this table, since that sets its Table to Nothing.
            If Me.columnChartBackColour Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChartBackColour.Table, Me) Then Me.columnChartBackColour = Me.FindColumn("ChartBackColour", True)
            Return Me.columnChartBackColour
        End Get
    End Property
    
    Public ReadOnly Property ChartHeightColumn() As FENSALIXDataColumn
        Get
            ' FindColumn receives the literal text ChartHeight. Renaming the column in InitClass
            ' without changing this text would make the fallback search for a name that no longer
            ' exists.
            If Me.columnChartHeight Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChartHeight.Table, Me) Then Me.columnChartHeight = Me.FindColumn("ChartHeight", True)
            Return Me.columnChartHeight
        End Get
    End Property
    
    Public ReadOnly Property ChartPaletteIDColumn() As FENSALIXDataColumn
        Get
            ' Whatever FindColumn returns is stored, even Nothing. A stored Nothing makes the Is
            ' Nothing test fire again on the next call, so a missing ChartPaletteID is searched
            ' for on every read.
            If Me.columnChartPaletteID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChartPaletteID.Table, Me) Then Me.columnChartPaletteID = Me.FindColumn("ChartPaletteID", True)
            Return Me.columnChartPaletteID
        End Get
    End Property
    
    Public ReadOnly Property ChartScaleColourColumn() As FENSALIXDataColumn
        Get
            ' ReferenceEquals compares the column's owning table with this instance by identity. A
            ' column held by another FENSALIX_Report table object, even one built the same way,
            ' fails the test and triggers a lookup.
            If Me.columnChartScaleColour Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChartScaleColour.Table, Me) Then Me.columnChartScaleColour = Me.FindColumn("ChartScaleColour", True)
            Return Me.columnChartScaleColour
        End Get
    End Property
    
    Public ReadOnly Property ChartShowAxisLabelsColumn() As FENSALIXDataColumn
        Get
            ' Required Boolean, so the field is returned as is. Unlike the optional chart columns
            ' nearby, a missing ChartShowAxisLabels column is not searched for here.
            Return Me.columnChartShowAxisLabels
        End Get
    End Property
    
    Public ReadOnly Property ChartShowAxisLinesColumn() As FENSALIXDataColumn
        Get
            ' ChartShowAxisLines is returned without any Table check. The result can be a column
            ' of another table only if something outside this class changed the column's
            ' ownership.
            Return Me.columnChartShowAxisLines
        End Get
    End Property
    
    Public ReadOnly Property ChartShowBordersColumn() As FENSALIXDataColumn
        Get
            ' ChartShowBorders follows the same direct-return pattern as the other required chart
            ' flags.
            Return Me.columnChartShowBorders
        End Get
    End Property
    
    Public ReadOnly Property ChartShowLegendColumn() As FENSALIXDataColumn
        Get
            ' ChartShowLegend is returned directly. ChartShowLegendDashBoard just below is a
            ' separate required column with its own identifier.
            Return Me.columnChartShowLegend
        End Get
    End Property
    
    Public ReadOnly Property ChartShowLegendDashBoardColumn() As FENSALIXDataColumn
        Get
            ' Returns the dashboard legend flag column as the field holds it.
            Return Me.columnChartShowLegendDashBoard
        End Get
    End Property
    
    Public ReadOnly Property ChartTypeIDColumn() As FENSALIXDataColumn
        Get
            ' ChartTypeID is optional, so the Nothing test and the ownership test both lead to one
            ' lookup by this exact name.
            If Me.columnChartTypeID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnChartTypeID.Table, Me) Then Me.columnChartTypeID = Me.FindColumn("ChartTypeID", True)
            Return Me.columnChartTypeID
        End Get
    End Property
    
    Public ReadOnly Property CountOfMessagesColumn() As FENSALIXDataColumn
        Get
            ' This getter sets no ColumnType, DBIsRequired or identifier on a column it finds.
            ' Those values, including the ColumnType 5 for CountOfMessages, are assigned only in
            ' InitClass and InitVars.
            If Me.columnCountOfMessages Is Nothing OrElse Not Object.ReferenceEquals(Me.columnCountOfMessages.Table, Me) Then Me.columnCountOfMessages = Me.FindColumn("CountOfMessages", True)
            Return Me.columnCountOfMessages
        End Get
    End Property
    
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            ' CreatedBy has MaxLength 50 from InitClass. The getter does not touch MaxLength, so a
            ' column found here keeps whatever limit it already carries.
            If Me.columnCreatedBy Is Nothing OrElse Not Object.ReferenceEquals(Me.columnCreatedBy.Table, Me) Then Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            Return Me.columnCreatedBy
        End Get
    End Property
    
    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            ' CreatedDate is a Date column. The getter returns the column, and each row holds its
            ' own Date or DBNull in it.
            If Me.columnCreatedDate Is Nothing OrElse Not Object.ReferenceEquals(Me.columnCreatedDate.Table, Me) Then Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            Return Me.columnCreatedDate
        End Get
    End Property
    
    Public ReadOnly Property DashboardAlternateReportIDColumn() As FENSALIXDataColumn
        Get
            ' DashboardAlternateReportID is looked up by name only when its cached field no longer
            ' points into this table. The value in a row is a Guid or DBNull.
            If Me.columnDashboardAlternateReportID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDashboardAlternateReportID.Table, Me) Then Me.columnDashboardAlternateReportID = Me.FindColumn("DashboardAlternateReportID", True)
            Return Me.columnDashboardAlternateReportID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceCaptionColumn() As FENSALIXDataColumn
        Get
            ' DataSourceCaption is optional. Its ColumnType 2 is not checked or set during the
            ' fallback lookup.
            If Me.columnDataSourceCaption Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceCaption.Table, Me) Then Me.columnDataSourceCaption = Me.FindColumn("DataSourceCaption", True)
            Return Me.columnDataSourceCaption
        End Get
    End Property
    
    Public ReadOnly Property DataSourceCaptionOverrideColumn() As FENSALIXDataColumn
        Get
            ' DataSourceCaptionOverride is a separate column from DataSourceCaption, with its own
            ' field and its own lookup name. A fallback for one never rebinds the other.
            If Me.columnDataSourceCaptionOverride Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceCaptionOverride.Table, Me) Then Me.columnDataSourceCaptionOverride = Me.FindColumn("DataSourceCaptionOverride", True)
            Return Me.columnDataSourceCaptionOverride
        End Get
    End Property
    
    Public ReadOnly Property DataSourceDataViewIDColumn() As FENSALIXDataColumn
        Get
            ' DataSourceDataViewID is an optional Guid. Recovering it here does not involve the
            ' Shared link identifier whose name mentions it.
            If Me.columnDataSourceDataViewID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceDataViewID.Table, Me) Then Me.columnDataSourceDataViewID = Me.FindColumn("DataSourceDataViewID", True)
            Return Me.columnDataSourceDataViewID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceDescriptionColumn() As FENSALIXDataColumn
        Get
            ' DataSourceDescription carries the largest string limit among the ColumnType 5
            ' columns, and that limit is not reapplied when this getter finds the column by name.
            If Me.columnDataSourceDescription Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceDescription.Table, Me) Then Me.columnDataSourceDescription = Me.FindColumn("DataSourceDescription", True)
            Return Me.columnDataSourceDescription
        End Get
    End Property
    
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            ' DataSourceIDColumn is a column of report rows and differs from the DataSourceID
            ' property near the top, which returns one fixed Guid for the table itself.
            If Me.columnDataSourceID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceID.Table, Me) Then Me.columnDataSourceID = Me.FindColumn("DataSourceID", True)
            Return Me.columnDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
        Get
            ' DataSourceName is optional and uses ColumnType 2, like DataSourceCaption. The two
            ' are looked up by their own names.
            If Me.columnDataSourceName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDataSourceName.Table, Me) Then Me.columnDataSourceName = Me.FindColumn("DataSourceName", True)
            Return Me.columnDataSourceName
        End Get
    End Property
    
    Public ReadOnly Property DefaultDataSourceTypeToUseColumn() As FENSALIXDataColumn
        Get
            ' Integer required column, returned as the field holds it. A row's value read through
            ' it is an Integer or DBNull, since AllowDBNull keeps its default.
            Return Me.columnDefaultDataSourceTypeToUse
        End Get
    End Property
    
    Public ReadOnly Property DefaultFrozenColumnsColumn() As FENSALIXDataColumn
        Get
            ' DefaultFrozenColumns is an optional Integer. Any Int32 fits, because InitClass sets
            ' no range for it.
            If Me.columnDefaultFrozenColumns Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDefaultFrozenColumns.Table, Me) Then Me.columnDefaultFrozenColumns = Me.FindColumn("DefaultFrozenColumns", True)
            Return Me.columnDefaultFrozenColumns
        End Get
    End Property
    
    Public ReadOnly Property DocumentEditExternallyColumn() As FENSALIXDataColumn
        Get
            ' DocumentEditExternally is a required Boolean, returned directly even though the
            ' Document columns around it are optional.
            Return Me.columnDocumentEditExternally
        End Get
    End Property
    
    Public ReadOnly Property DocumentPriorityOrderColumn() As FENSALIXDataColumn
        Get
            ' DocumentPriorityOrder is a Byte, so values fit only from 0 to 255. The getter does
            ' not change that, and a recovered column keeps its own DataType.
            If Me.columnDocumentPriorityOrder Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDocumentPriorityOrder.Table, Me) Then Me.columnDocumentPriorityOrder = Me.FindColumn("DocumentPriorityOrder", True)
            Return Me.columnDocumentPriorityOrder
        End Get
    End Property
    
    Public ReadOnly Property DocumentTextColumn() As FENSALIXDataColumn
        Get
            ' DocumentText has no MaxLength. A column found here by name brings whatever limit it
            ' has, and none is added by this getter.
            If Me.columnDocumentText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDocumentText.Table, Me) Then Me.columnDocumentText = Me.FindColumn("DocumentText", True)
            Return Me.columnDocumentText
        End Get
    End Property
    
    Public ReadOnly Property DocumentTypeIDColumn() As FENSALIXDataColumn
        Get
            ' DocumentTypeID is an optional Byte. Its Table is checked against Me before the
            ' cached column is trusted.
            If Me.columnDocumentTypeID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnDocumentTypeID.Table, Me) Then Me.columnDocumentTypeID = Me.FindColumn("DocumentTypeID", True)
            Return Me.columnDocumentTypeID
        End Get
    End Property
    
    Public ReadOnly Property EmailBCCAddressTextColumn() As FENSALIXDataColumn
        Get
            ' EmailBCCAddressText is one of the unlimited email text columns. The getter handles
            ' it exactly like the CC and To address columns.
            If Me.columnEmailBCCAddressText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailBCCAddressText.Table, Me) Then Me.columnEmailBCCAddressText = Me.FindColumn("EmailBCCAddressText", True)
            Return Me.columnEmailBCCAddressText
        End Get
    End Property
    
    Public ReadOnly Property EmailBodyTextColumn() As FENSALIXDataColumn
        Get
            ' EmailBodyText is optional. Code that reads a row's body must be ready for DBNull,
            ' because no required flag or AllowDBNull is set on it.
            If Me.columnEmailBodyText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailBodyText.Table, Me) Then Me.columnEmailBodyText = Me.FindColumn("EmailBodyText", True)
            Return Me.columnEmailBodyText
        End Get
    End Property
    
    Public ReadOnly Property EmailCCAddressTextColumn() As FENSALIXDataColumn
        Get
            ' EmailCCAddressText is looked up by the same literal InitClass and InitVars use. All
            ' three must stay spelled alike.
            If Me.columnEmailCCAddressText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailCCAddressText.Table, Me) Then Me.columnEmailCCAddressText = Me.FindColumn("EmailCCAddressText", True)
            Return Me.columnEmailCCAddressText
        End Get
    End Property
    
    Public ReadOnly Property EmailFormatIDColumn() As FENSALIXDataColumn
        Get
            ' EmailFormatID is an optional Byte, recovered by name when the cached field is stale.
            If Me.columnEmailFormatID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailFormatID.Table, Me) Then Me.columnEmailFormatID = Me.FindColumn("EmailFormatID", True)
            Return Me.columnEmailFormatID
        End Get
    End Property
    
    Public ReadOnly Property EmailFromAddressColumn() As FENSALIXDataColumn
        Get
            ' EmailFromAddress has MaxLength 100 from InitClass. Neither InitVars nor this getter
            ' sets that limit again.
            If Me.columnEmailFromAddress Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailFromAddress.Table, Me) Then Me.columnEmailFromAddress = Me.FindColumn("EmailFromAddress", True)
            Return Me.columnEmailFromAddress
        End Get
    End Property
    
    Public ReadOnly Property EmailPriorityOrderColumn() As FENSALIXDataColumn
        Get
            ' EmailPriorityOrder is a Byte. A priority of 256 cannot be stored in it.
            If Me.columnEmailPriorityOrder Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailPriorityOrder.Table, Me) Then Me.columnEmailPriorityOrder = Me.FindColumn("EmailPriorityOrder", True)
            Return Me.columnEmailPriorityOrder
        End Get
    End Property
    
    Public ReadOnly Property EmailSubjectColumn() As FENSALIXDataColumn
        Get
            ' EmailSubject carries MaxLength 256 from InitClass. A column found by this fallback
            ' keeps its own limit instead.
            If Me.columnEmailSubject Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailSubject.Table, Me) Then Me.columnEmailSubject = Me.FindColumn("EmailSubject", True)
            Return Me.columnEmailSubject
        End Get
    End Property
    
    Public ReadOnly Property EmailToAddressTextColumn() As FENSALIXDataColumn
        Get
            ' EmailToAddressText has no length limit. Its getter follows the optional pattern like
            ' the other address columns.
            If Me.columnEmailToAddressText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnEmailToAddressText.Table, Me) Then Me.columnEmailToAddressText = Me.FindColumn("EmailToAddressText", True)
            Return Me.columnEmailToAddressText
        End Get
    End Property
    
    Public ReadOnly Property ExcelExportSheetNameColumn() As FENSALIXDataColumn
        Get
            ' ExcelExportSheetName has MaxLength 31 only on the column InitClass built. A column
            ' recovered here is not given that limit by this code.
            If Me.columnExcelExportSheetName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExcelExportSheetName.Table, Me) Then Me.columnExcelExportSheetName = Me.FindColumn("ExcelExportSheetName", True)
            Return Me.columnExcelExportSheetName
        End Get
    End Property
    
    Public ReadOnly Property ExportColumnDelimiterColumn() As FENSALIXDataColumn
        Get
            ' ExportColumnDelimiter is an optional string of up to 5 characters. The cached field
            ' is reused while its Table is this table.
            If Me.columnExportColumnDelimiter Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExportColumnDelimiter.Table, Me) Then Me.columnExportColumnDelimiter = Me.FindColumn("ExportColumnDelimiter", True)
            Return Me.columnExportColumnDelimiter
        End Get
    End Property
    
    Public ReadOnly Property ExportFileExtensionColumn() As FENSALIXDataColumn
        Get
            ' ExportFileExtension is optional. A row with DBNull in it has no extension stored.
            If Me.columnExportFileExtension Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExportFileExtension.Table, Me) Then Me.columnExportFileExtension = Me.FindColumn("ExportFileExtension", True)
            Return Me.columnExportFileExtension
        End Get
    End Property
    
    Public ReadOnly Property ExportFormatIDColumn() As FENSALIXDataColumn
        Get
            ' ExportFormatID is an optional Byte, looked up again by name only when the field is
            ' Nothing or belongs elsewhere.
            If Me.columnExportFormatID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExportFormatID.Table, Me) Then Me.columnExportFormatID = Me.FindColumn("ExportFormatID", True)
            Return Me.columnExportFormatID
        End Get
    End Property
    
    Public ReadOnly Property ExportIncludeHeaderColumn() As FENSALIXDataColumn
        Get
            ' ExportIncludeHeader is a required Boolean and is returned without a lookup.
            Return Me.columnExportIncludeHeader
        End Get
    End Property
    
    Public ReadOnly Property ExportUseQuotesColumn() As FENSALIXDataColumn
        Get
            ' ExportUseQuotes is returned directly. Only the optional columns have a fallback
            ' search.
            Return Me.columnExportUseQuotes
        End Get
    End Property
    
    Public ReadOnly Property ExportXMLAttributesColumn() As FENSALIXDataColumn
        Get
            ' ExportXMLAttributes is a required Boolean, returned as the field stands.
            Return Me.columnExportXMLAttributes
        End Get
    End Property
    
    Public ReadOnly Property ExportXMLDocElementNameColumn() As FENSALIXDataColumn
        Get
            ' ExportXMLDocElementName is optional and shares the 100-character limit with
            ' ExportXMLRowElementName. Each has its own lookup.
            If Me.columnExportXMLDocElementName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExportXMLDocElementName.Table, Me) Then Me.columnExportXMLDocElementName = Me.FindColumn("ExportXMLDocElementName", True)
            Return Me.columnExportXMLDocElementName
        End Get
    End Property
    
    Public ReadOnly Property ExportXMLRowElementNameColumn() As FENSALIXDataColumn
        Get
            ' ExportXMLRowElementName is recovered by its own name and never by the document
            ' element name above.
            If Me.columnExportXMLRowElementName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnExportXMLRowElementName.Table, Me) Then Me.columnExportXMLRowElementName = Me.FindColumn("ExportXMLRowElementName", True)
            Return Me.columnExportXMLRowElementName
        End Get
    End Property
    
    Public ReadOnly Property GaugeFrameColourColumn() As FENSALIXDataColumn
        Get
            ' GaugeFrameColour is an optional Integer colour. Any Int32 is stored as given.
            If Me.columnGaugeFrameColour Is Nothing OrElse Not Object.ReferenceEquals(Me.columnGaugeFrameColour.Table, Me) Then Me.columnGaugeFrameColour = Me.FindColumn("GaugeFrameColour", True)
            Return Me.columnGaugeFrameColour
        End Get
    End Property
    
    Public ReadOnly Property GaugeMultiplyScaleLabelsByColumn() As FENSALIXDataColumn
        Get
            ' GaugeMultiplyScaleLabelsBy is a Decimal with no precision set. A value such as 0.001
            ' is stored as given.
            If Me.columnGaugeMultiplyScaleLabelsBy Is Nothing OrElse Not Object.ReferenceEquals(Me.columnGaugeMultiplyScaleLabelsBy.Table, Me) Then Me.columnGaugeMultiplyScaleLabelsBy = Me.FindColumn("GaugeMultiplyScaleLabelsBy", True)
            Return Me.columnGaugeMultiplyScaleLabelsBy
        End Get
    End Property
    
    Public ReadOnly Property HideMatrixStatColumnLabelWhenOnlyOneStatColumn() As FENSALIXDataColumn
        Get
            ' HideMatrixStatColumnLabelWhenOnlyOneStat is a required Boolean and has the longest
            ' column name in this table. The name appears in full in InitClass and in InitVars.
            Return Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat
        End Get
    End Property
    
    Public ReadOnly Property IncludesSubreportColumn() As FENSALIXDataColumn
        Get
            ' IncludesSubreport is a required Boolean, returned directly.
            Return Me.columnIncludesSubreport
        End Get
    End Property
    
    Public ReadOnly Property IsAvailableFromCentralReportsColumn() As FENSALIXDataColumn
        Get
            ' IsAvailableFromCentralReports is required and returned as the field holds it.
            Return Me.columnIsAvailableFromCentralReports
        End Get
    End Property
    
    Public ReadOnly Property IsAvailableFromDashBoardsColumn() As FENSALIXDataColumn
        Get
            ' IsAvailableFromDashBoards is required and returned directly. It is independent of
            ' IsAvailableFromCentralReports.
            Return Me.columnIsAvailableFromDashBoards
        End Get
    End Property
    
    Public ReadOnly Property IsChartColumn() As FENSALIXDataColumn
        Get
            ' IsChart is returned directly. No rule in this table makes it exclude IsGrid, IsPaper
            ' or the other Is flags.
            Return Me.columnIsChart
        End Get
    End Property
    
    Public ReadOnly Property IsDocumentColumn() As FENSALIXDataColumn
        Get
            ' IsDocument is returned as the field stands.
            Return Me.columnIsDocument
        End Get
    End Property
    
    Public ReadOnly Property IsEmailColumn() As FENSALIXDataColumn
        Get
            ' IsEmail is returned as the field stands.
            Return Me.columnIsEmail
        End Get
    End Property
    
    Public ReadOnly Property IsEnvelopeColumn() As FENSALIXDataColumn
        Get
            ' IsEnvelope is returned directly.
            Return Me.columnIsEnvelope
        End Get
    End Property
    
    Public ReadOnly Property IsExportColumn() As FENSALIXDataColumn
        Get
            ' IsExport is returned directly.
            Return Me.columnIsExport
        End Get
    End Property
    
    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            ' IsFixed is returned directly.
            Return Me.columnIsFixed
        End Get
    End Property
    
    Public ReadOnly Property IsGridColumn() As FENSALIXDataColumn
        Get
            ' IsGrid is returned directly.
            Return Me.columnIsGrid
        End Get
    End Property
    
    Public ReadOnly Property IsLinkedToApplicationScreensColumn() As FENSALIXDataColumn
        Get
            ' Unlike the Is flags around it, IsLinkedToApplicationScreens is optional, so its
            ' column can be recovered here by name after a rebind missed it.
            If Me.columnIsLinkedToApplicationScreens Is Nothing OrElse Not Object.ReferenceEquals(Me.columnIsLinkedToApplicationScreens.Table, Me) Then Me.columnIsLinkedToApplicationScreens = Me.FindColumn("IsLinkedToApplicationScreens", True)
            Return Me.columnIsLinkedToApplicationScreens
        End Get
    End Property
    
    Public ReadOnly Property IsLinkedToDataSourceScreensColumn() As FENSALIXDataColumn
        Get
            ' IsLinkedToDataSourceScreens is the second optional Is flag. It is searched for by
            ' its own name whenever the cached field is stale.
            If Me.columnIsLinkedToDataSourceScreens Is Nothing OrElse Not Object.ReferenceEquals(Me.columnIsLinkedToDataSourceScreens.Table, Me) Then Me.columnIsLinkedToDataSourceScreens = Me.FindColumn("IsLinkedToDataSourceScreens", True)
            Return Me.columnIsLinkedToDataSourceScreens
        End Get
    End Property
    
    Public ReadOnly Property IsMessageColumn() As FENSALIXDataColumn
        Get
            ' IsMessage is required and returned directly.
            Return Me.columnIsMessage
        End Get
    End Property
    
    Public ReadOnly Property IsNotificationColumn() As FENSALIXDataColumn
        Get
            ' IsNotification is required and returned directly.
            Return Me.columnIsNotification
        End Get
    End Property
    
    Public ReadOnly Property IsPaperColumn() As FENSALIXDataColumn
        Get
            ' IsPaper is required and returned directly.
            Return Me.columnIsPaper
        End Get
    End Property
    
    Public ReadOnly Property IsReportColumn() As FENSALIXDataColumn
        Get
            ' IsReport is required and returned directly.
            Return Me.columnIsReport
        End Get
    End Property
    
    Public ReadOnly Property IsSampleReportColumn() As FENSALIXDataColumn
        Get
            ' IsSampleReport is required and returned directly.
            Return Me.columnIsSampleReport
        End Get
    End Property
    
    Public ReadOnly Property IsSMSColumn() As FENSALIXDataColumn
        Get
            ' IsSMS is required and returned directly.
            Return Me.columnIsSMS
        End Get
    End Property
    
    Public ReadOnly Property IsTeamsColumn() As FENSALIXDataColumn
        Get
            ' IsTeams is required and returned directly.
            Return Me.columnIsTeams
        End Get
    End Property
    
    Public ReadOnly Property LabelFieldHeightColumn() As FENSALIXDataColumn
        Get
            ' LabelFieldHeight is an optional Integer, recovered by name when needed.
            If Me.columnLabelFieldHeight Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLabelFieldHeight.Table, Me) Then Me.columnLabelFieldHeight = Me.FindColumn("LabelFieldHeight", True)
            Return Me.columnLabelFieldHeight
        End Get
    End Property
    
    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            ' LastModifiedBy has the same 50-character limit in InitClass as CreatedBy. Only the
            ' column InitClass built carries it.
            If Me.columnLastModifiedBy Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLastModifiedBy.Table, Me) Then Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            Return Me.columnLastModifiedBy
        End Get
    End Property
    
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' LastModifiedDate is an optional Date, looked up by name when the cached field is
            ' Nothing or belongs to another table.
            If Me.columnLastModifiedDate Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me) Then Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    Public ReadOnly Property LastSnapshotTimeColumn() As FENSALIXDataColumn
        Get
            ' LastSnapshotTime uses ColumnType 2, unlike the two other Date columns. That value is
            ' not set by this getter.
            If Me.columnLastSnapshotTime Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLastSnapshotTime.Table, Me) Then Me.columnLastSnapshotTime = Me.FindColumn("LastSnapshotTime", True)
            Return Me.columnLastSnapshotTime
        End Get
    End Property
    
    Public ReadOnly Property LinkedReportDatabaseColumn() As FENSALIXDataColumn
        Get
            ' LinkedReportDatabase is optional with a 128-character limit.
            If Me.columnLinkedReportDatabase Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLinkedReportDatabase.Table, Me) Then Me.columnLinkedReportDatabase = Me.FindColumn("LinkedReportDatabase", True)
            Return Me.columnLinkedReportDatabase
        End Get
    End Property
    
    Public ReadOnly Property LinkedReportIDColumn() As FENSALIXDataColumn
        Get
            ' LinkedReportID is an optional Guid. Nothing in this table checks that it matches a
            ' ReportID.
            If Me.columnLinkedReportID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnLinkedReportID.Table, Me) Then Me.columnLinkedReportID = Me.FindColumn("LinkedReportID", True)
            Return Me.columnLinkedReportID
        End Get
    End Property
    
    Public ReadOnly Property MatrixOrientationIDColumn() As FENSALIXDataColumn
        Get
            ' MatrixOrientationID is an optional Byte.
            If Me.columnMatrixOrientationID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnMatrixOrientationID.Table, Me) Then Me.columnMatrixOrientationID = Me.FindColumn("MatrixOrientationID", True)
            Return Me.columnMatrixOrientationID
        End Get
    End Property
    
    Public ReadOnly Property MaxRowLimitForChartColumn() As FENSALIXDataColumn
        Get
            ' MaxRowLimitForChart is an optional Integer and is independent of
            ' MaxRowLimitForReport.
            If Me.columnMaxRowLimitForChart Is Nothing OrElse Not Object.ReferenceEquals(Me.columnMaxRowLimitForChart.Table, Me) Then Me.columnMaxRowLimitForChart = Me.FindColumn("MaxRowLimitForChart", True)
            Return Me.columnMaxRowLimitForChart
        End Get
    End Property
    
    Public ReadOnly Property MaxRowLimitForReportColumn() As FENSALIXDataColumn
        Get
            ' MaxRowLimitForReport is optional. DBNull in a row means no value is stored for it.
            If Me.columnMaxRowLimitForReport Is Nothing OrElse Not Object.ReferenceEquals(Me.columnMaxRowLimitForReport.Table, Me) Then Me.columnMaxRowLimitForReport = Me.FindColumn("MaxRowLimitForReport", True)
            Return Me.columnMaxRowLimitForReport
        End Get
    End Property
    
    Public ReadOnly Property MessageRecordingOptionIDColumn() As FENSALIXDataColumn
        Get
            ' MessageRecordingOptionID is an optional Byte.
            If Me.columnMessageRecordingOptionID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnMessageRecordingOptionID.Table, Me) Then Me.columnMessageRecordingOptionID = Me.FindColumn("MessageRecordingOptionID", True)
            Return Me.columnMessageRecordingOptionID
        End Get
    End Property
    
    Public ReadOnly Property PaperDataRegionTypeIDColumn() As FENSALIXDataColumn
        Get
            ' PaperDataRegionTypeID is an optional Byte.
            If Me.columnPaperDataRegionTypeID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperDataRegionTypeID.Table, Me) Then Me.columnPaperDataRegionTypeID = Me.FindColumn("PaperDataRegionTypeID", True)
            Return Me.columnPaperDataRegionTypeID
        End Get
    End Property
    
    Public ReadOnly Property PaperHasGrandTotalsColumn() As FENSALIXDataColumn
        Get
            ' PaperHasGrandTotals is a required Boolean, returned directly.
            Return Me.columnPaperHasGrandTotals
        End Get
    End Property
    
    Public ReadOnly Property PaperHasHeadingColumn() As FENSALIXDataColumn
        Get
            ' PaperHasHeading is a required Boolean, returned directly.
            Return Me.columnPaperHasHeading
        End Get
    End Property
    
    Public ReadOnly Property PaperHeadingSpaceColumn() As FENSALIXDataColumn
        Get
            ' PaperHeadingSpace is an optional Decimal.
            If Me.columnPaperHeadingSpace Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperHeadingSpace.Table, Me) Then Me.columnPaperHeadingSpace = Me.FindColumn("PaperHeadingSpace", True)
            Return Me.columnPaperHeadingSpace
        End Get
    End Property
    
    Public ReadOnly Property PaperIndentColumn() As FENSALIXDataColumn
        Get
            ' PaperIndent is an optional Decimal, recovered by name when stale.
            If Me.columnPaperIndent Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperIndent.Table, Me) Then Me.columnPaperIndent = Me.FindColumn("PaperIndent", True)
            Return Me.columnPaperIndent
        End Get
    End Property
    
    Public ReadOnly Property PaperLastPageNotesColumn() As FENSALIXDataColumn
        Get
            ' PaperLastPageNotes is optional text with no length limit.
            If Me.columnPaperLastPageNotes Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperLastPageNotes.Table, Me) Then Me.columnPaperLastPageNotes = Me.FindColumn("PaperLastPageNotes", True)
            Return Me.columnPaperLastPageNotes
        End Get
    End Property
    
    Public ReadOnly Property PaperLayoutCustomColumn() As FENSALIXDataColumn
        Get
            ' PaperLayoutCustom is optional text with no length limit.
            If Me.columnPaperLayoutCustom Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperLayoutCustom.Table, Me) Then Me.columnPaperLayoutCustom = Me.FindColumn("PaperLayoutCustom", True)
            Return Me.columnPaperLayoutCustom
        End Get
    End Property
    
    Public ReadOnly Property PaperLayoutOptionIDColumn() As FENSALIXDataColumn
        Get
            ' PaperLayoutOptionID is an optional Byte.
            If Me.columnPaperLayoutOptionID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperLayoutOptionID.Table, Me) Then Me.columnPaperLayoutOptionID = Me.FindColumn("PaperLayoutOptionID", True)
            Return Me.columnPaperLayoutOptionID
        End Get
    End Property
    
    Public ReadOnly Property PaperRepeatLabelsOnAllHeadingsColumn() As FENSALIXDataColumn
        Get
            ' PaperRepeatLabelsOnAllHeadings is a required Boolean, returned directly.
            Return Me.columnPaperRepeatLabelsOnAllHeadings
        End Get
    End Property
    
    Public ReadOnly Property PaperReportTemplateNameColumn() As FENSALIXDataColumn
        Get
            ' PaperReportTemplateName is optional with a 50-character limit.
            If Me.columnPaperReportTemplateName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperReportTemplateName.Table, Me) Then Me.columnPaperReportTemplateName = Me.FindColumn("PaperReportTemplateName", True)
            Return Me.columnPaperReportTemplateName
        End Get
    End Property
    
    Public ReadOnly Property PaperShowLinesColumn() As FENSALIXDataColumn
        Get
            ' PaperShowLines is a required Boolean, returned directly.
            Return Me.columnPaperShowLines
        End Get
    End Property
    
    Public ReadOnly Property PaperShowTotalsOnHeadingColumn() As FENSALIXDataColumn
        Get
            ' PaperShowTotalsOnHeading is an optional Integer, so a row can hold values such as 2
            ' or -1 as well as DBNull. The getter only supplies the column.
            If Me.columnPaperShowTotalsOnHeading Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperShowTotalsOnHeading.Table, Me) Then Me.columnPaperShowTotalsOnHeading = Me.FindColumn("PaperShowTotalsOnHeading", True)
            Return Me.columnPaperShowTotalsOnHeading
        End Get
    End Property
    
    Public ReadOnly Property PaperStartNewPageOnHeadingColumn() As FENSALIXDataColumn
        Get
            ' PaperStartNewPageOnHeading is an optional Integer like PaperShowTotalsOnHeading, and
            ' it is looked up by its own name.
            If Me.columnPaperStartNewPageOnHeading Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPaperStartNewPageOnHeading.Table, Me) Then Me.columnPaperStartNewPageOnHeading = Me.FindColumn("PaperStartNewPageOnHeading", True)
            Return Me.columnPaperStartNewPageOnHeading
        End Get
    End Property
    
    Public ReadOnly Property PersonDataSourceIDColumn() As FENSALIXDataColumn
        Get
            ' PersonDataSourceID is an optional Guid.
            If Me.columnPersonDataSourceID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPersonDataSourceID.Table, Me) Then Me.columnPersonDataSourceID = Me.FindColumn("PersonDataSourceID", True)
            Return Me.columnPersonDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property PersonDataSourceLinkIDColumn() As FENSALIXDataColumn
        Get
            ' PersonDataSourceLinkID is an optional Guid, separate from PersonDataSourceID.
            If Me.columnPersonDataSourceLinkID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPersonDataSourceLinkID.Table, Me) Then Me.columnPersonDataSourceLinkID = Me.FindColumn("PersonDataSourceLinkID", True)
            Return Me.columnPersonDataSourceLinkID
        End Get
    End Property
    
    Public ReadOnly Property PrintableItemColumn() As FENSALIXDataColumn
        Get
            ' PrintableItem is typed Object, so a column recovered here accepts any value a row is
            ' given.
            If Me.columnPrintableItem Is Nothing OrElse Not Object.ReferenceEquals(Me.columnPrintableItem.Table, Me) Then Me.columnPrintableItem = Me.FindColumn("PrintableItem", True)
            Return Me.columnPrintableItem
        End Get
    End Property
    
    Public ReadOnly Property RDLUpdateDataSetsAndDataSourcesColumn() As FENSALIXDataColumn
        Get
            ' RDLUpdateDataSetsAndDataSources is a required Boolean, returned directly.
            Return Me.columnRDLUpdateDataSetsAndDataSources
        End Get
    End Property
    
    Public ReadOnly Property ReportDataViewIDColumn() As FENSALIXDataColumn
        Get
            ' ReportDataViewID is an optional Guid. It is recovered by name independently of the
            ' Shared link identifier that mentions it.
            If Me.columnReportDataViewID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnReportDataViewID.Table, Me) Then Me.columnReportDataViewID = Me.FindColumn("ReportDataViewID", True)
            Return Me.columnReportDataViewID
        End Get
    End Property
    
    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            ' ReportID is the primary key column. The constraint, FindByReportID and this
            ' field all refer to the same column object set in InitClass.
            Return Me.columnReportID
        End Get
    End Property
    
    Public ReadOnly Property ReportIDToReplaceColumn() As FENSALIXDataColumn
        Get
            If Me.columnReportIDToReplace Is Nothing OrElse Not Object.ReferenceEquals(Me.columnReportIDToReplace.Table, Me) Then Me.columnReportIDToReplace = Me.FindColumn("ReportIDToReplace", True)
            ' ReportIDToReplace is an optional Guid. Unlike ReportID it has no key or uniqueness
            ' rule, so many rows may hold the same value.
            Return Me.columnReportIDToReplace
        End Get
    End Property
    
    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            ' ReportName is a required string of up to 100 characters and is returned directly.
            Return Me.columnReportName
        End Get
    End Property
    
    Public ReadOnly Property ReportSourceIDColumn() As FENSALIXDataColumn
        Get
            ' ReportSourceID is returned directly, as the field summary states for this required
            ' Integer.
            Return Me.columnReportSourceID
        End Get
    End Property
    
    Public ReadOnly Property ReportSourceURLColumn() As FENSALIXDataColumn
        Get
            ' ReportSourceURL is optional. Its 8000-character limit exists only on the column
            ' InitClass built.
            If Me.columnReportSourceURL Is Nothing OrElse Not Object.ReferenceEquals(Me.columnReportSourceURL.Table, Me) Then Me.columnReportSourceURL = Me.FindColumn("ReportSourceURL", True)
            Return Me.columnReportSourceURL
        End Get
    End Property
    
    Public ReadOnly Property ReportTitleOverrideColumn() As FENSALIXDataColumn
        Get
            ' ReportTitleOverride is optional with a 255-character limit.
            If Me.columnReportTitleOverride Is Nothing OrElse Not Object.ReferenceEquals(Me.columnReportTitleOverride.Table, Me) Then Me.columnReportTitleOverride = Me.FindColumn("ReportTitleOverride", True)
            Return Me.columnReportTitleOverride
        End Get
    End Property
    
    Public ReadOnly Property ReportTypeIDColumn() As FENSALIXDataColumn
        Get
            ' ReportTypeID is an optional Byte.
            If Me.columnReportTypeID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnReportTypeID.Table, Me) Then Me.columnReportTypeID = Me.FindColumn("ReportTypeID", True)
            Return Me.columnReportTypeID
        End Get
    End Property
    
    Public ReadOnly Property ScaleRangeMaximumValueColumn() As FENSALIXDataColumn
        Get
            ' ScaleRangeMaximumValue is an optional Decimal. Nothing in this table compares it
            ' with ScaleRangeMinimumValue, so a maximum below the minimum is accepted.
            If Me.columnScaleRangeMaximumValue Is Nothing OrElse Not Object.ReferenceEquals(Me.columnScaleRangeMaximumValue.Table, Me) Then Me.columnScaleRangeMaximumValue = Me.FindColumn("ScaleRangeMaximumValue", True)
            Return Me.columnScaleRangeMaximumValue
        End Get
    End Property
    
    Public ReadOnly Property ScaleRangeMinimumValueColumn() As FENSALIXDataColumn
        Get
            ' ScaleRangeMinimumValue is an optional Decimal, looked up by its own name.
            If Me.columnScaleRangeMinimumValue Is Nothing OrElse Not Object.ReferenceEquals(Me.columnScaleRangeMinimumValue.Table, Me) Then Me.columnScaleRangeMinimumValue = Me.FindColumn("ScaleRangeMinimumValue", True)
            Return Me.columnScaleRangeMinimumValue
        End Get
    End Property
    
    Public ReadOnly Property ScreenContextColumn() As FENSALIXDataColumn
        Get
            ' ScreenContext is optional with a 1000-character limit.
            If Me.columnScreenContext Is Nothing OrElse Not Object.ReferenceEquals(Me.columnScreenContext.Table, Me) Then Me.columnScreenContext = Me.FindColumn("ScreenContext", True)
            Return Me.columnScreenContext
        End Get
    End Property
    
    Public ReadOnly Property SMSPriorityOrderColumn() As FENSALIXDataColumn
        Get
            ' SMSPriorityOrder is an optional Byte.
            If Me.columnSMSPriorityOrder Is Nothing OrElse Not Object.ReferenceEquals(Me.columnSMSPriorityOrder.Table, Me) Then Me.columnSMSPriorityOrder = Me.FindColumn("SMSPriorityOrder", True)
            Return Me.columnSMSPriorityOrder
        End Get
    End Property
    
    Public ReadOnly Property SMSRecipientTextColumn() As FENSALIXDataColumn
        Get
            ' SMSRecipientText is optional with a 256-character limit.
            If Me.columnSMSRecipientText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnSMSRecipientText.Table, Me) Then Me.columnSMSRecipientText = Me.FindColumn("SMSRecipientText", True)
            Return Me.columnSMSRecipientText
        End Get
    End Property
    
    Public ReadOnly Property SMSTextColumn() As FENSALIXDataColumn
        Get
            ' SMSText is optional text with no length limit.
            If Me.columnSMSText Is Nothing OrElse Not Object.ReferenceEquals(Me.columnSMSText.Table, Me) Then Me.columnSMSText = Me.FindColumn("SMSText", True)
            Return Me.columnSMSText
        End Get
    End Property
    
    Public ReadOnly Property SQLReportPathColumn() As FENSALIXDataColumn
        Get
            ' SQLReportPath is optional with a 255-character limit.
            If Me.columnSQLReportPath Is Nothing OrElse Not Object.ReferenceEquals(Me.columnSQLReportPath.Table, Me) Then Me.columnSQLReportPath = Me.FindColumn("SQLReportPath", True)
            Return Me.columnSQLReportPath
        End Get
    End Property
    
    Public ReadOnly Property SQLReportServerColumn() As FENSALIXDataColumn
        Get
            ' SQLReportServer is optional with a 255-character limit.
            If Me.columnSQLReportServer Is Nothing OrElse Not Object.ReferenceEquals(Me.columnSQLReportServer.Table, Me) Then Me.columnSQLReportServer = Me.FindColumn("SQLReportServer", True)
            Return Me.columnSQLReportServer
        End Get
    End Property
    
    Public ReadOnly Property TitleAlignIDColumn() As FENSALIXDataColumn
        Get
            ' TitleAlignID is an optional Byte.
            If Me.columnTitleAlignID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleAlignID.Table, Me) Then Me.columnTitleAlignID = Me.FindColumn("TitleAlignID", True)
            Return Me.columnTitleAlignID
        End Get
    End Property
    
    Public ReadOnly Property TitleBackColourColumn() As FENSALIXDataColumn
        Get
            ' TitleBackColour is an optional Integer colour.
            If Me.columnTitleBackColour Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleBackColour.Table, Me) Then Me.columnTitleBackColour = Me.FindColumn("TitleBackColour", True)
            Return Me.columnTitleBackColour
        End Get
    End Property
    
    Public ReadOnly Property TitleCaseIDColumn() As FENSALIXDataColumn
        Get
            ' TitleCaseID is an optional Byte.
            If Me.columnTitleCaseID Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleCaseID.Table, Me) Then Me.columnTitleCaseID = Me.FindColumn("TitleCaseID", True)
            Return Me.columnTitleCaseID
        End Get
    End Property
    
    Public ReadOnly Property TitleFontColourColumn() As FENSALIXDataColumn
        Get
            ' TitleFontColour is an optional Integer colour.
            If Me.columnTitleFontColour Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleFontColour.Table, Me) Then Me.columnTitleFontColour = Me.FindColumn("TitleFontColour", True)
            Return Me.columnTitleFontColour
        End Get
    End Property
    
    Public ReadOnly Property TitleFontNameColumn() As FENSALIXDataColumn
        Get
            ' TitleFontName is optional with a 32-character limit.
            If Me.columnTitleFontName Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleFontName.Table, Me) Then Me.columnTitleFontName = Me.FindColumn("TitleFontName", True)
            Return Me.columnTitleFontName
        End Get
    End Property
    
    Public ReadOnly Property TitleFontSizeColumn() As FENSALIXDataColumn
        Get
            ' TitleFontSize is an optional Short, the only Short column in this table.
            If Me.columnTitleFontSize Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTitleFontSize.Table, Me) Then Me.columnTitleFontSize = Me.FindColumn("TitleFontSize", True)
            Return Me.columnTitleFontSize
        End Get
    End Property
    
    Public ReadOnly Property TitleIsBoldColumn() As FENSALIXDataColumn
        Get
            ' TitleIsBold is a required Boolean, returned directly.
            Return Me.columnTitleIsBold
        End Get
    End Property
    
    Public ReadOnly Property TitleIsItalicColumn() As FENSALIXDataColumn
        Get
            ' TitleIsItalic is returned directly.
            Return Me.columnTitleIsItalic
        End Get
    End Property
    
    Public ReadOnly Property TitleIsUnderlineColumn() As FENSALIXDataColumn
        Get
            ' TitleIsUnderline is returned directly.
            Return Me.columnTitleIsUnderline
        End Get
    End Property
    
    Public ReadOnly Property TooltipColumn() As FENSALIXDataColumn
        Get
            ' Tooltip is optional text with no length limit, recovered by name when the cached
            ' field is stale.
            If Me.columnTooltip Is Nothing OrElse Not Object.ReferenceEquals(Me.columnTooltip.Table, Me) Then Me.columnTooltip = Me.FindColumn("Tooltip", True)
            Return Me.columnTooltip
        End Get
    End Property
    
    Public ReadOnly Property UseCollapsibleHeadingsByDefaultColumn() As FENSALIXDataColumn
        Get
            ' UseCollapsibleHeadingsByDefault is a required Boolean, returned directly.
            Return Me.columnUseCollapsibleHeadingsByDefault
        End Get
    End Property
    
    Public ReadOnly Property UseDocumentDiaryColumn() As FENSALIXDataColumn
        Get
            ' UseDocumentDiary is returned directly.
            Return Me.columnUseDocumentDiary
        End Get
    End Property
    
    Public ReadOnly Property UseGlobalSignatureColumn() As FENSALIXDataColumn
        Get
            ' UseGlobalSignature is returned directly.
            Return Me.columnUseGlobalSignature
        End Get
    End Property
    
    Public ReadOnly Property UseOfflineDataColumn() As FENSALIXDataColumn
        Get
            ' UseOfflineData is returned directly.
            Return Me.columnUseOfflineData
        End Get
    End Property
    
    Public ReadOnly Property UseOnlineDataColumn() As FENSALIXDataColumn
        Get
            ' UseOnlineData is returned directly.
            Return Me.columnUseOnlineData
        End Get
    End Property
    
    Public ReadOnly Property UseUserSignatureByDefaultColumn() As FENSALIXDataColumn
        Get
            ' UseUserSignatureByDefault is the last column getter and follows the required
            ' pattern.
            Return Me.columnUseUserSignatureByDefault
        End Get
    End Property
    
    ''' <summary>
    ''' Rebinds each column field to the column of the same name that this table holds. It then
    ''' restates that column's identifier, ColumnType and DBIsRequired. It is Public Overrides,
    ''' so it can run outside the constructor. Right after construction its block is skipped.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The first column stands in for all of them. If it already belongs to this table,
        ' nothing below is re-read, so every field is either rebound together or left alone
        ' together. A new column must be added inside this block. The first field must stay
        ' one that InitClass always creates.
        If Not (Me.columnByDefaultSendEmailToUserOnError.Table Is Me) Then
            ' The lookup is by name, so this string must equal the name given in InitClass. A
            ' mismatch yields Nothing, which the check below turns into a skipped column.
            Me.columnByDefaultSendEmailToUserOnError = MyBase.Columns("ByDefaultSendEmailToUserOnError")
            ' A column missing from this table is skipped, not created, so after a rebind a
            ' field can be Nothing. Getters for optional columns recover by looking the name
            ' up again. Getters for required columns return the field as it stands.
            If (Not (Me.columnByDefaultSendEmailToUserOnError) Is Nothing) Then
                ' This identifier equals the one passed to this column's constructor in
                ' InitClass. Both copies must change together, or the column carries a
                ' different identifier depending on which path bound it.
                Me.columnByDefaultSendEmailToUserOnError.DataSourceColumnID = New System.Guid("95460b93-e1af-4cd8-a0f9-e76acf2d4d49")
                ' The settings are restated because a rebound column is a different object
                ' from the one the field held before. Only DataSourceColumnID, ColumnType and
                ' DBIsRequired are restated in this method. MaxLength and AllowDBNull are set
                ' in InitClass alone.
                Me.columnByDefaultSendEmailToUserOnError.ColumnType = CType(1, ColumnType)
                ' DBIsRequired is assigned, not read, so a rebound column ends up True here
                ' whatever it held before.
                Me.columnByDefaultSendEmailToUserOnError.DBIsRequired = True
            End If
            ' The assignment puts a column of this table, or Nothing, into a FENSALIXDataColumn
            ' field. The found column must therefore be of that type.
            Me.columnCanAccessAdvancedEmailOptions = MyBase.Columns("CanAccessAdvancedEmailOptions")
            ' When CanAccessAdvancedEmailOptions is missing, this block is skipped. Its required
            ' getter then returns Nothing.
            If (Not (Me.columnCanAccessAdvancedEmailOptions) Is Nothing) Then
                ' This must match the identifier the InitClass constructor call passes for
                ' CanAccessAdvancedEmailOptions.
                Me.columnCanAccessAdvancedEmailOptions.DataSourceColumnID = New System.Guid("972c5157-4643-43bf-85ca-184f94712eb2")
                Me.columnCanAccessAdvancedEmailOptions.ColumnType = CType(1, ColumnType)
                Me.columnCanAccessAdvancedEmailOptions.DBIsRequired = True
            End If
            ' InitVars checks only the name, not DataType. Any column named CanChangeColumns is
            ' accepted and given these settings.
            Me.columnCanChangeColumns = MyBase.Columns("CanChangeColumns")
            If (Not (Me.columnCanChangeColumns) Is Nothing) Then
                Me.columnCanChangeColumns.DataSourceColumnID = New System.Guid("9768428b-d365-417e-a001-668b75d4626a")
                Me.columnCanChangeColumns.ColumnType = CType(1, ColumnType)
                Me.columnCanChangeColumns.DBIsRequired = True
            End If
            ' Each block is independent, so a missing CanModifyMessageData leaves only this field
            ' Nothing and the later blocks still run.
            Me.columnCanModifyMessageData = MyBase.Columns("CanModifyMessageData")
            If (Not (Me.columnCanModifyMessageData) Is Nothing) Then
                Me.columnCanModifyMessageData.DataSourceColumnID = New System.Guid("c894ffab-8103-47d8-9766-9cc4ed289b28")
                Me.columnCanModifyMessageData.ColumnType = CType(1, ColumnType)
                Me.columnCanModifyMessageData.DBIsRequired = True
            End If
            ' CanModifyMessageTemplate is rebound by the same name InitClass used.
            Me.columnCanModifyMessageTemplate = MyBase.Columns("CanModifyMessageTemplate")
            If (Not (Me.columnCanModifyMessageTemplate) Is Nothing) Then
                Me.columnCanModifyMessageTemplate.DataSourceColumnID = New System.Guid("0a330388-4545-46ec-87ce-525c7ebaca20")
                Me.columnCanModifyMessageTemplate.ColumnType = CType(1, ColumnType)
                Me.columnCanModifyMessageTemplate.DBIsRequired = True
            End If
            ' CanModifyProcessedMessages is restated as required.
            Me.columnCanModifyProcessedMessages = MyBase.Columns("CanModifyProcessedMessages")
            If (Not (Me.columnCanModifyProcessedMessages) Is Nothing) Then
                Me.columnCanModifyProcessedMessages.DataSourceColumnID = New System.Guid("982d73a4-79b6-47f2-8433-e3f3a62d195f")
                Me.columnCanModifyProcessedMessages.ColumnType = CType(1, ColumnType)
                Me.columnCanModifyProcessedMessages.DBIsRequired = True
            End If
            ' Categories is optional. Even if this lookup yields Nothing, CategoriesColumn can
            ' still find the column by name later.
            Me.columnCategories = MyBase.Columns("Categories")
            If (Not (Me.columnCategories) Is Nothing) Then
                Me.columnCategories.DataSourceColumnID = New System.Guid("59882515-9a2e-43a6-a747-704992dd1085")
                Me.columnCategories.ColumnType = CType(1, ColumnType)
                ' DBIsRequired False restated. Categories' 255-character MaxLength is not, so a
                ' rebound Categories column keeps its own limit.
                Me.columnCategories.DBIsRequired = False
            End If
            ' CcMessageToUser is required. A failed lookup here has no later fallback.
            Me.columnCcMessageToUser = MyBase.Columns("CcMessageToUser")
            If (Not (Me.columnCcMessageToUser) Is Nothing) Then
                Me.columnCcMessageToUser.DataSourceColumnID = New System.Guid("485a52d2-7c35-4952-8b1e-5c2be7a0a769")
                Me.columnCcMessageToUser.ColumnType = CType(1, ColumnType)
                Me.columnCcMessageToUser.DBIsRequired = True
            End If
            ' Chart3DOptions is optional. The DataType check for Byte is not repeated, so the
            ' rebound column keeps its own type.
            Me.columnChart3DOptions = MyBase.Columns("Chart3DOptions")
            If (Not (Me.columnChart3DOptions) Is Nothing) Then
                Me.columnChart3DOptions.DataSourceColumnID = New System.Guid("b497dd37-456c-4073-bbbb-cca28f9d1d4c")
                Me.columnChart3DOptions.ColumnType = CType(1, ColumnType)
                Me.columnChart3DOptions.DBIsRequired = False
            End If
            ' ChartBackColour is rebound by name. Its Integer type is not checked.
            Me.columnChartBackColour = MyBase.Columns("ChartBackColour")
            If (Not (Me.columnChartBackColour) Is Nothing) Then
                Me.columnChartBackColour.DataSourceColumnID = New System.Guid("14b754df-8a24-4fe4-8dd3-5fe6486b5979")
                Me.columnChartBackColour.ColumnType = CType(1, ColumnType)
                Me.columnChartBackColour.DBIsRequired = False
            End If
            ' ChartHeight is rebound. The Decimal type set in InitClass is not checked here.
            Me.columnChartHeight = MyBase.Columns("ChartHeight")
            If (Not (Me.columnChartHeight) Is Nothing) Then
                Me.columnChartHeight.DataSourceColumnID = New System.Guid("d32c4a67-e82b-436b-a09c-d8e7f8c48394")
                Me.columnChartHeight.ColumnType = CType(1, ColumnType)
                Me.columnChartHeight.DBIsRequired = False
            End If
            ' ChartPaletteID is rebound by name.
            Me.columnChartPaletteID = MyBase.Columns("ChartPaletteID")
            If (Not (Me.columnChartPaletteID) Is Nothing) Then
                Me.columnChartPaletteID.DataSourceColumnID = New System.Guid("70cdb4da-481a-4831-a4b3-b696d250b71a")
                Me.columnChartPaletteID.ColumnType = CType(1, ColumnType)
                Me.columnChartPaletteID.DBIsRequired = False
            End If
            ' ChartScaleColour is rebound by name.
            Me.columnChartScaleColour = MyBase.Columns("ChartScaleColour")
            If (Not (Me.columnChartScaleColour) Is Nothing) Then
                Me.columnChartScaleColour.DataSourceColumnID = New System.Guid("7bb25d58-df67-42fc-85cf-80c126f60e25")
                Me.columnChartScaleColour.ColumnType = CType(1, ColumnType)
                Me.columnChartScaleColour.DBIsRequired = False
            End If
            ' ChartShowAxisLabels is required. If absent, its getter returns Nothing from now on.
            Me.columnChartShowAxisLabels = MyBase.Columns("ChartShowAxisLabels")
            If (Not (Me.columnChartShowAxisLabels) Is Nothing) Then
                Me.columnChartShowAxisLabels.DataSourceColumnID = New System.Guid("45c209a8-2e36-4626-aa3c-9cc57941d586")
                Me.columnChartShowAxisLabels.ColumnType = CType(1, ColumnType)
                Me.columnChartShowAxisLabels.DBIsRequired = True
            End If
            ' ChartShowAxisLines is required and rebound by name.
            Me.columnChartShowAxisLines = MyBase.Columns("ChartShowAxisLines")
            If (Not (Me.columnChartShowAxisLines) Is Nothing) Then
                Me.columnChartShowAxisLines.DataSourceColumnID = New System.Guid("31a04dfd-0c9f-402b-9719-4cff2ebef6e8")
                Me.columnChartShowAxisLines.ColumnType = CType(1, ColumnType)
                Me.columnChartShowAxisLines.DBIsRequired = True
            End If
            ' ChartShowBorders is required and rebound by name.
            Me.columnChartShowBorders = MyBase.Columns("ChartShowBorders")
            If (Not (Me.columnChartShowBorders) Is Nothing) Then
                Me.columnChartShowBorders.DataSourceColumnID = New System.Guid("c8c5dd12-e25a-4b2a-93ad-564441c10761")
                Me.columnChartShowBorders.ColumnType = CType(1, ColumnType)
                Me.columnChartShowBorders.DBIsRequired = True
            End If
            ' ChartShowLegend is required and rebound by name.
            Me.columnChartShowLegend = MyBase.Columns("ChartShowLegend")
            If (Not (Me.columnChartShowLegend) Is Nothing) Then
                Me.columnChartShowLegend.DataSourceColumnID = New System.Guid("c80a794b-377c-46be-8e11-509e75b2dfd4")
                Me.columnChartShowLegend.ColumnType = CType(1, ColumnType)
                Me.columnChartShowLegend.DBIsRequired = True
            End If
            ' ChartShowLegendDashBoard is required and rebound by name.
            Me.columnChartShowLegendDashBoard = MyBase.Columns("ChartShowLegendDashBoard")
            If (Not (Me.columnChartShowLegendDashBoard) Is Nothing) Then
                Me.columnChartShowLegendDashBoard.DataSourceColumnID = New System.Guid("f58cb578-5332-4ee4-97d3-8966b755c265")
                Me.columnChartShowLegendDashBoard.ColumnType = CType(1, ColumnType)
                Me.columnChartShowLegendDashBoard.DBIsRequired = True
            End If
            ' ChartTypeID is optional and rebound by name.
            Me.columnChartTypeID = MyBase.Columns("ChartTypeID")
            If (Not (Me.columnChartTypeID) Is Nothing) Then
                Me.columnChartTypeID.DataSourceColumnID = New System.Guid("80c03087-2a3c-4bda-b6ef-89dea9353207")
                Me.columnChartTypeID.ColumnType = CType(1, ColumnType)
                Me.columnChartTypeID.DBIsRequired = False
            End If
            ' CountOfMessages is rebound. Its ColumnType is set below to 5, not 1.
            Me.columnCountOfMessages = MyBase.Columns("CountOfMessages")
            If (Not (Me.columnCountOfMessages) Is Nothing) Then
                Me.columnCountOfMessages.DataSourceColumnID = New System.Guid("5882c611-8ddb-4d0f-a17d-3eefaf864156")
                ' ColumnType 5 instead of the usual 1. It must equal the value set in
                ' InitClass.
                Me.columnCountOfMessages.ColumnType = CType(5, ColumnType)
                Me.columnCountOfMessages.DBIsRequired = False
            End If
            ' CreatedBy is rebound. Its 50-character MaxLength is not restated.
            Me.columnCreatedBy = MyBase.Columns("CreatedBy")
            If (Not (Me.columnCreatedBy) Is Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("6b29a4eb-15a8-4f38-b0ad-fc0054d8eec2")
                Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
                Me.columnCreatedBy.DBIsRequired = False
            End If
            ' CreatedDate is rebound by name.
            Me.columnCreatedDate = MyBase.Columns("CreatedDate")
            If (Not (Me.columnCreatedDate) Is Nothing) Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("d5635d58-5a93-48fa-9c5d-77154b18318b")
                Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
                Me.columnCreatedDate.DBIsRequired = False
            End If
            ' DashboardAlternateReportID is rebound by name.
            Me.columnDashboardAlternateReportID = MyBase.Columns("DashboardAlternateReportID")
            If (Not (Me.columnDashboardAlternateReportID) Is Nothing) Then
                Me.columnDashboardAlternateReportID.DataSourceColumnID = New System.Guid("a16002d8-47a8-4673-bee3-79725f89639c")
                Me.columnDashboardAlternateReportID.ColumnType = CType(1, ColumnType)
                Me.columnDashboardAlternateReportID.DBIsRequired = False
            End If
            ' DataSourceCaption is rebound, and its ColumnType 2 is restated below.
            Me.columnDataSourceCaption = MyBase.Columns("DataSourceCaption")
            If (Not (Me.columnDataSourceCaption) Is Nothing) Then
                Me.columnDataSourceCaption.DataSourceColumnID = New System.Guid("3e76f8f2-eaaf-4cdc-9a68-cac01f93b3d7")
                ' ColumnType 2, shared with DataSourceName and LastSnapshotTime.
                Me.columnDataSourceCaption.ColumnType = CType(2, ColumnType)
                Me.columnDataSourceCaption.DBIsRequired = False
            End If
            ' DataSourceCaptionOverride is rebound. Its 255-character limit is not restated.
            Me.columnDataSourceCaptionOverride = MyBase.Columns("DataSourceCaptionOverride")
            If (Not (Me.columnDataSourceCaptionOverride) Is Nothing) Then
                Me.columnDataSourceCaptionOverride.DataSourceColumnID = New System.Guid("774d5cba-e9c5-4d76-8979-048dce107421")
                Me.columnDataSourceCaptionOverride.ColumnType = CType(1, ColumnType)
                Me.columnDataSourceCaptionOverride.DBIsRequired = False
            End If
            ' DataSourceDataViewID is rebound by name.
            Me.columnDataSourceDataViewID = MyBase.Columns("DataSourceDataViewID")
            If (Not (Me.columnDataSourceDataViewID) Is Nothing) Then
                Me.columnDataSourceDataViewID.DataSourceColumnID = New System.Guid("90c2aff8-fe02-464a-b888-53109b9fb271")
                Me.columnDataSourceDataViewID.ColumnType = CType(1, ColumnType)
                Me.columnDataSourceDataViewID.DBIsRequired = False
            End If
            ' DataSourceDescription is rebound, and its ColumnType 5 is restated below.
            Me.columnDataSourceDescription = MyBase.Columns("DataSourceDescription")
            If (Not (Me.columnDataSourceDescription) Is Nothing) Then
                Me.columnDataSourceDescription.DataSourceColumnID = New System.Guid("44d92efa-6f61-458e-9d10-f7d601d082a8")
                ' ColumnType 5, shared with CountOfMessages and PrintableItem.
                Me.columnDataSourceDescription.ColumnType = CType(5, ColumnType)
                Me.columnDataSourceDescription.DBIsRequired = False
            End If
            ' DataSourceID is rebound by name.
            Me.columnDataSourceID = MyBase.Columns("DataSourceID")
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New System.Guid("0ca2c9e8-01c8-42bc-a78c-15d069e6ec11")
                Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
                Me.columnDataSourceID.DBIsRequired = False
            End If
            ' DataSourceName is rebound, and its ColumnType 2 is restated.
            Me.columnDataSourceName = MyBase.Columns("DataSourceName")
            If (Not (Me.columnDataSourceName) Is Nothing) Then
                Me.columnDataSourceName.DataSourceColumnID = New System.Guid("e8aeb0df-a274-4eae-b167-f12a50f2dd1f")
                ' ColumnType 2 here must equal the value InitClass sets for DataSourceName.
                Me.columnDataSourceName.ColumnType = CType(2, ColumnType)
                Me.columnDataSourceName.DBIsRequired = False
            End If
            ' DefaultDataSourceTypeToUse is required. A failed lookup leaves its getter returning
            ' Nothing.
            Me.columnDefaultDataSourceTypeToUse = MyBase.Columns("DefaultDataSourceTypeToUse")
            If (Not (Me.columnDefaultDataSourceTypeToUse) Is Nothing) Then
                Me.columnDefaultDataSourceTypeToUse.DataSourceColumnID = New System.Guid("6c7807a8-4ce6-4b95-939f-a0db8b7d789b")
                Me.columnDefaultDataSourceTypeToUse.ColumnType = CType(1, ColumnType)
                Me.columnDefaultDataSourceTypeToUse.DBIsRequired = True
            End If
            ' DefaultFrozenColumns is rebound by name.
            Me.columnDefaultFrozenColumns = MyBase.Columns("DefaultFrozenColumns")
            If (Not (Me.columnDefaultFrozenColumns) Is Nothing) Then
                Me.columnDefaultFrozenColumns.DataSourceColumnID = New System.Guid("e04e201d-2399-41dd-b510-e79dd2b4d3b1")
                Me.columnDefaultFrozenColumns.ColumnType = CType(1, ColumnType)
                Me.columnDefaultFrozenColumns.DBIsRequired = False
            End If
            ' DocumentEditExternally is required and rebound by name.
            Me.columnDocumentEditExternally = MyBase.Columns("DocumentEditExternally")
            If (Not (Me.columnDocumentEditExternally) Is Nothing) Then
                Me.columnDocumentEditExternally.DataSourceColumnID = New System.Guid("31695ed8-b24e-4333-829f-911600e77c7d")
                Me.columnDocumentEditExternally.ColumnType = CType(1, ColumnType)
                Me.columnDocumentEditExternally.DBIsRequired = True
            End If
            ' DocumentPriorityOrder is rebound by name.
            Me.columnDocumentPriorityOrder = MyBase.Columns("DocumentPriorityOrder")
            If (Not (Me.columnDocumentPriorityOrder) Is Nothing) Then
                Me.columnDocumentPriorityOrder.DataSourceColumnID = New System.Guid("9b16683c-1c74-4a08-a39c-bd37a9f33eec")
                Me.columnDocumentPriorityOrder.ColumnType = CType(1, ColumnType)
                Me.columnDocumentPriorityOrder.DBIsRequired = False
            End If
            ' DocumentText is rebound by name.
            Me.columnDocumentText = MyBase.Columns("DocumentText")
            If (Not (Me.columnDocumentText) Is Nothing) Then
                Me.columnDocumentText.DataSourceColumnID = New System.Guid("e6d853b6-5e7a-40f6-938f-b8c402770910")
                Me.columnDocumentText.ColumnType = CType(1, ColumnType)
                Me.columnDocumentText.DBIsRequired = False
            End If
            ' DocumentTypeID is rebound by name.
            Me.columnDocumentTypeID = MyBase.Columns("DocumentTypeID")
            If (Not (Me.columnDocumentTypeID) Is Nothing) Then
                Me.columnDocumentTypeID.DataSourceColumnID = New System.Guid("ea628d96-9e0a-405d-b065-66e437c61321")
                Me.columnDocumentTypeID.ColumnType = CType(1, ColumnType)
                Me.columnDocumentTypeID.DBIsRequired = False
            End If
            ' EmailBCCAddressText is rebound by name.
            Me.columnEmailBCCAddressText = MyBase.Columns("EmailBCCAddressText")
            If (Not (Me.columnEmailBCCAddressText) Is Nothing) Then
                Me.columnEmailBCCAddressText.DataSourceColumnID = New System.Guid("7b254787-8a6c-4c92-95c8-9c0f759a1c0a")
                Me.columnEmailBCCAddressText.ColumnType = CType(1, ColumnType)
                Me.columnEmailBCCAddressText.DBIsRequired = False
            End If
            ' EmailBodyText is rebound by name.
            Me.columnEmailBodyText = MyBase.Columns("EmailBodyText")
            If (Not (Me.columnEmailBodyText) Is Nothing) Then
                Me.columnEmailBodyText.DataSourceColumnID = New System.Guid("b58e1766-95f2-42b2-822e-e6a73200de1b")
                Me.columnEmailBodyText.ColumnType = CType(1, ColumnType)
                Me.columnEmailBodyText.DBIsRequired = False
            End If
            ' EmailCCAddressText is rebound by name.
            Me.columnEmailCCAddressText = MyBase.Columns("EmailCCAddressText")
            If (Not (Me.columnEmailCCAddressText) Is Nothing) Then
                Me.columnEmailCCAddressText.DataSourceColumnID = New System.Guid("97b77e83-a65c-40b5-9d52-1bc186a91601")
                Me.columnEmailCCAddressText.ColumnType = CType(1, ColumnType)
                Me.columnEmailCCAddressText.DBIsRequired = False
            End If
            ' EmailFormatID is rebound by name.
            Me.columnEmailFormatID = MyBase.Columns("EmailFormatID")
            If (Not (Me.columnEmailFormatID) Is Nothing) Then
                Me.columnEmailFormatID.DataSourceColumnID = New System.Guid("15b700a7-1d93-4b86-81c7-06e67c7012cc")
                Me.columnEmailFormatID.ColumnType = CType(1, ColumnType)
                Me.columnEmailFormatID.DBIsRequired = False
            End If
            ' EmailFromAddress is rebound. Its 100-character limit is not restated.
            Me.columnEmailFromAddress = MyBase.Columns("EmailFromAddress")
            If (Not (Me.columnEmailFromAddress) Is Nothing) Then
                Me.columnEmailFromAddress.DataSourceColumnID = New System.Guid("a6f73f28-dc3d-45ca-b0b0-b28f404fefb6")
                Me.columnEmailFromAddress.ColumnType = CType(1, ColumnType)
                Me.columnEmailFromAddress.DBIsRequired = False
            End If
            ' EmailPriorityOrder is rebound by name.
            Me.columnEmailPriorityOrder = MyBase.Columns("EmailPriorityOrder")
            If (Not (Me.columnEmailPriorityOrder) Is Nothing) Then
                Me.columnEmailPriorityOrder.DataSourceColumnID = New System.Guid("80bd1ca6-b75f-418a-92e8-af5742967e09")
                Me.columnEmailPriorityOrder.ColumnType = CType(1, ColumnType)
                Me.columnEmailPriorityOrder.DBIsRequired = False
            End If
            ' EmailSubject is rebound. Its 256-character limit is not restated.
            Me.columnEmailSubject = MyBase.Columns("EmailSubject")
            If (Not (Me.columnEmailSubject) Is Nothing) Then
                Me.columnEmailSubject.DataSourceColumnID = New System.Guid("198a1718-d312-447e-b4dd-8592b3a4538e")
                Me.columnEmailSubject.ColumnType = CType(1, ColumnType)
                Me.columnEmailSubject.DBIsRequired = False
            End If
            ' EmailToAddressText is rebound by name.
            Me.columnEmailToAddressText = MyBase.Columns("EmailToAddressText")
            If (Not (Me.columnEmailToAddressText) Is Nothing) Then
                Me.columnEmailToAddressText.DataSourceColumnID = New System.Guid("61eeb90f-df23-4da2-b8a1-2808eff3e5df")
                Me.columnEmailToAddressText.ColumnType = CType(1, ColumnType)
                Me.columnEmailToAddressText.DBIsRequired = False
            End If
            ' ExcelExportSheetName is rebound. Its 31-character limit is not restated.
            Me.columnExcelExportSheetName = MyBase.Columns("ExcelExportSheetName")
            If (Not (Me.columnExcelExportSheetName) Is Nothing) Then
                Me.columnExcelExportSheetName.DataSourceColumnID = New System.Guid("22f18020-8b08-4447-b1fa-9a643ee0d3b0")
                Me.columnExcelExportSheetName.ColumnType = CType(1, ColumnType)
                Me.columnExcelExportSheetName.DBIsRequired = False
            End If
            ' ExportColumnDelimiter is rebound. Its 5-character limit is not restated.
            Me.columnExportColumnDelimiter = MyBase.Columns("ExportColumnDelimiter")
            If (Not (Me.columnExportColumnDelimiter) Is Nothing) Then
                Me.columnExportColumnDelimiter.DataSourceColumnID = New System.Guid("caf74ec5-fcda-41e6-b426-c878c7f0d775")
                Me.columnExportColumnDelimiter.ColumnType = CType(1, ColumnType)
                Me.columnExportColumnDelimiter.DBIsRequired = False
            End If
            ' ExportFileExtension is rebound. Its 8-character limit is not restated.
            Me.columnExportFileExtension = MyBase.Columns("ExportFileExtension")
            If (Not (Me.columnExportFileExtension) Is Nothing) Then
                Me.columnExportFileExtension.DataSourceColumnID = New System.Guid("13f52a06-31e6-4022-9805-7796182c9e6f")
                Me.columnExportFileExtension.ColumnType = CType(1, ColumnType)
                Me.columnExportFileExtension.DBIsRequired = False
            End If
            ' ExportFormatID is rebound by name.
            Me.columnExportFormatID = MyBase.Columns("ExportFormatID")
            If (Not (Me.columnExportFormatID) Is Nothing) Then
                Me.columnExportFormatID.DataSourceColumnID = New System.Guid("8806715e-f504-4d8d-b703-fda11d5264ef")
                Me.columnExportFormatID.ColumnType = CType(1, ColumnType)
                Me.columnExportFormatID.DBIsRequired = False
            End If
            ' ExportIncludeHeader is required and rebound by name.
            Me.columnExportIncludeHeader = MyBase.Columns("ExportIncludeHeader")
            If (Not (Me.columnExportIncludeHeader) Is Nothing) Then
                Me.columnExportIncludeHeader.DataSourceColumnID = New System.Guid("a3b47080-928f-453d-982a-78bd52a35e7c")
                Me.columnExportIncludeHeader.ColumnType = CType(1, ColumnType)
                Me.columnExportIncludeHeader.DBIsRequired = True
            End If
            ' ExportUseQuotes is required and rebound by name.
            Me.columnExportUseQuotes = MyBase.Columns("ExportUseQuotes")
            If (Not (Me.columnExportUseQuotes) Is Nothing) Then
                Me.columnExportUseQuotes.DataSourceColumnID = New System.Guid("de6dc70d-f23f-4eb0-83bf-ba9534081c4d")
                Me.columnExportUseQuotes.ColumnType = CType(1, ColumnType)
                Me.columnExportUseQuotes.DBIsRequired = True
            End If
            ' ExportXMLAttributes is required and rebound by name.
            Me.columnExportXMLAttributes = MyBase.Columns("ExportXMLAttributes")
            If (Not (Me.columnExportXMLAttributes) Is Nothing) Then
                Me.columnExportXMLAttributes.DataSourceColumnID = New System.Guid("c396df9b-c678-445a-9e87-06515892ac35")
                Me.columnExportXMLAttributes.ColumnType = CType(1, ColumnType)
                Me.columnExportXMLAttributes.DBIsRequired = True
            End If
            ' ExportXMLDocElementName is rebound by name.
            Me.columnExportXMLDocElementName = MyBase.Columns("ExportXMLDocElementName")
            If (Not (Me.columnExportXMLDocElementName) Is Nothing) Then
                Me.columnExportXMLDocElementName.DataSourceColumnID = New System.Guid("101905d8-c4cd-4cb6-9363-54702e84e1a1")
                Me.columnExportXMLDocElementName.ColumnType = CType(1, ColumnType)
                Me.columnExportXMLDocElementName.DBIsRequired = False
            End If
            ' ExportXMLRowElementName is rebound by name.
            Me.columnExportXMLRowElementName = MyBase.Columns("ExportXMLRowElementName")
            If (Not (Me.columnExportXMLRowElementName) Is Nothing) Then
                Me.columnExportXMLRowElementName.DataSourceColumnID = New System.Guid("c9458365-5cdf-4ee1-8d05-246b7e4b22eb")
                Me.columnExportXMLRowElementName.ColumnType = CType(1, ColumnType)
                Me.columnExportXMLRowElementName.DBIsRequired = False
            End If
            ' GaugeFrameColour is rebound by name.
            Me.columnGaugeFrameColour = MyBase.Columns("GaugeFrameColour")
            If (Not (Me.columnGaugeFrameColour) Is Nothing) Then
                Me.columnGaugeFrameColour.DataSourceColumnID = New System.Guid("43c67ff6-6e9c-47e4-97b5-effec1f564ce")
                Me.columnGaugeFrameColour.ColumnType = CType(1, ColumnType)
                Me.columnGaugeFrameColour.DBIsRequired = False
            End If
            ' GaugeMultiplyScaleLabelsBy is rebound by name.
            Me.columnGaugeMultiplyScaleLabelsBy = MyBase.Columns("GaugeMultiplyScaleLabelsBy")
            If (Not (Me.columnGaugeMultiplyScaleLabelsBy) Is Nothing) Then
                Me.columnGaugeMultiplyScaleLabelsBy.DataSourceColumnID = New System.Guid("d6963ffc-1387-4ca5-9208-245d3e3676e8")
                Me.columnGaugeMultiplyScaleLabelsBy.ColumnType = CType(1, ColumnType)
                Me.columnGaugeMultiplyScaleLabelsBy.DBIsRequired = False
            End If
            ' HideMatrixStatColumnLabelWhenOnlyOneStat is required and rebound by name.
            Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat = MyBase.Columns("HideMatrixStatColumnLabelWhenOnlyOneStat")
            If (Not (Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat) Is Nothing) Then
                Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat.DataSourceColumnID = New System.Guid("ad2efbc6-f71c-4450-8385-16be9f342944")
                Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat.ColumnType = CType(1, ColumnType)
                Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat.DBIsRequired = True
            End If
            ' IncludesSubreport is required and rebound by name.
            Me.columnIncludesSubreport = MyBase.Columns("IncludesSubreport")
            If (Not (Me.columnIncludesSubreport) Is Nothing) Then
                Me.columnIncludesSubreport.DataSourceColumnID = New System.Guid("26262a08-e2d4-4550-bf15-36937e0cdd76")
                Me.columnIncludesSubreport.ColumnType = CType(1, ColumnType)
                Me.columnIncludesSubreport.DBIsRequired = True
            End If
            ' IsAvailableFromCentralReports is required and rebound by name.
            Me.columnIsAvailableFromCentralReports = MyBase.Columns("IsAvailableFromCentralReports")
            If (Not (Me.columnIsAvailableFromCentralReports) Is Nothing) Then
                Me.columnIsAvailableFromCentralReports.DataSourceColumnID = New System.Guid("28c871c2-8991-4f41-9237-c6c238aa4ce2")
                Me.columnIsAvailableFromCentralReports.ColumnType = CType(1, ColumnType)
                Me.columnIsAvailableFromCentralReports.DBIsRequired = True
            End If
            ' IsAvailableFromDashBoards is required and rebound by name.
            Me.columnIsAvailableFromDashBoards = MyBase.Columns("IsAvailableFromDashBoards")
            If (Not (Me.columnIsAvailableFromDashBoards) Is Nothing) Then
                Me.columnIsAvailableFromDashBoards.DataSourceColumnID = New System.Guid("191b7aa6-f419-4c1d-9e31-6f7c8ae89a76")
                Me.columnIsAvailableFromDashBoards.ColumnType = CType(1, ColumnType)
                Me.columnIsAvailableFromDashBoards.DBIsRequired = True
            End If
            ' IsChart is required and rebound by name.
            Me.columnIsChart = MyBase.Columns("IsChart")
            If (Not (Me.columnIsChart) Is Nothing) Then
                Me.columnIsChart.DataSourceColumnID = New System.Guid("b9ecfa26-49e7-4994-a6d9-ac56f3c6c255")
                Me.columnIsChart.ColumnType = CType(1, ColumnType)
                Me.columnIsChart.DBIsRequired = True
            End If
            ' IsDocument is required and rebound by name.
            Me.columnIsDocument = MyBase.Columns("IsDocument")
            If (Not (Me.columnIsDocument) Is Nothing) Then
                Me.columnIsDocument.DataSourceColumnID = New System.Guid("42352ca8-fbb3-4459-9302-ce81b3fcb7a6")
                Me.columnIsDocument.ColumnType = CType(1, ColumnType)
                Me.columnIsDocument.DBIsRequired = True
            End If
            ' IsEmail is required and rebound by name.
            Me.columnIsEmail = MyBase.Columns("IsEmail")
            If (Not (Me.columnIsEmail) Is Nothing) Then
                Me.columnIsEmail.DataSourceColumnID = New System.Guid("360a6428-3fb0-4126-8f77-d2ded62fee61")
                Me.columnIsEmail.ColumnType = CType(1, ColumnType)
                Me.columnIsEmail.DBIsRequired = True
            End If
            ' IsEnvelope is required and rebound by name.
            Me.columnIsEnvelope = MyBase.Columns("IsEnvelope")
            If (Not (Me.columnIsEnvelope) Is Nothing) Then
                Me.columnIsEnvelope.DataSourceColumnID = New System.Guid("6597b2dc-17bc-41c4-b070-432469feb6b1")
                Me.columnIsEnvelope.ColumnType = CType(1, ColumnType)
                Me.columnIsEnvelope.DBIsRequired = True
            End If
            ' IsExport is required and rebound by name.
            Me.columnIsExport = MyBase.Columns("IsExport")
            If (Not (Me.columnIsExport) Is Nothing) Then
                Me.columnIsExport.DataSourceColumnID = New System.Guid("83b53a86-0467-464c-9f9b-5dbf94454107")
                Me.columnIsExport.ColumnType = CType(1, ColumnType)
                Me.columnIsExport.DBIsRequired = True
            End If
            ' IsFixed is required and rebound by name.
            Me.columnIsFixed = MyBase.Columns("IsFixed")
            If (Not (Me.columnIsFixed) Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("67080071-e7db-4801-8948-162fc8f3f3ed")
                Me.columnIsFixed.ColumnType = CType(1, ColumnType)
                Me.columnIsFixed.DBIsRequired = True
            End If
            ' IsGrid is required and rebound by name.
            Me.columnIsGrid = MyBase.Columns("IsGrid")
            If (Not (Me.columnIsGrid) Is Nothing) Then
                Me.columnIsGrid.DataSourceColumnID = New System.Guid("7ea4db42-aa05-4038-9fe1-7755343ec949")
                Me.columnIsGrid.ColumnType = CType(1, ColumnType)
                Me.columnIsGrid.DBIsRequired = True
            End If
            ' IsLinkedToApplicationScreens is optional, so a failed lookup here is later recovered
            ' by its getter.
            Me.columnIsLinkedToApplicationScreens = MyBase.Columns("IsLinkedToApplicationScreens")
            If (Not (Me.columnIsLinkedToApplicationScreens) Is Nothing) Then
                Me.columnIsLinkedToApplicationScreens.DataSourceColumnID = New System.Guid("bcbb8981-b76a-4ed8-981b-0a08240d975c")
                Me.columnIsLinkedToApplicationScreens.ColumnType = CType(1, ColumnType)
                ' DBIsRequired False marks this Is flag as optional, unlike its neighbours.
                Me.columnIsLinkedToApplicationScreens.DBIsRequired = False
            End If
            ' IsLinkedToDataSourceScreens is optional and rebound by name.
            Me.columnIsLinkedToDataSourceScreens = MyBase.Columns("IsLinkedToDataSourceScreens")
            If (Not (Me.columnIsLinkedToDataSourceScreens) Is Nothing) Then
                Me.columnIsLinkedToDataSourceScreens.DataSourceColumnID = New System.Guid("ea7914d8-bf2e-4f47-b043-ee11790c309c")
                Me.columnIsLinkedToDataSourceScreens.ColumnType = CType(1, ColumnType)
                Me.columnIsLinkedToDataSourceScreens.DBIsRequired = False
            End If
            ' IsMessage is required and rebound by name.
            Me.columnIsMessage = MyBase.Columns("IsMessage")
            If (Not (Me.columnIsMessage) Is Nothing) Then
                Me.columnIsMessage.DataSourceColumnID = New System.Guid("ba839dfa-2649-4db5-b07d-f3e1369e7917")
                Me.columnIsMessage.ColumnType = CType(1, ColumnType)
                Me.columnIsMessage.DBIsRequired = True
            End If
            ' IsNotification is required and rebound by name.
            Me.columnIsNotification = MyBase.Columns("IsNotification")
            If (Not (Me.columnIsNotification) Is Nothing) Then
                Me.columnIsNotification.DataSourceColumnID = New System.Guid("0df0acbb-86cb-48a6-8969-e7666915ae24")
                Me.columnIsNotification.ColumnType = CType(1, ColumnType)
                Me.columnIsNotification.DBIsRequired = True
            End If
            ' IsPaper is required and rebound by name.
            Me.columnIsPaper = MyBase.Columns("IsPaper")
            If (Not (Me.columnIsPaper) Is Nothing) Then
                Me.columnIsPaper.DataSourceColumnID = New System.Guid("cf67d6e2-40d3-41ab-b338-6ce56407e9f7")
                Me.columnIsPaper.ColumnType = CType(1, ColumnType)
                Me.columnIsPaper.DBIsRequired = True
            End If
            ' IsReport is required and rebound by name.
            Me.columnIsReport = MyBase.Columns("IsReport")
            If (Not (Me.columnIsReport) Is Nothing) Then
                Me.columnIsReport.DataSourceColumnID = New System.Guid("cf59a3bf-47f5-43d2-9b9b-de8793abb5ac")
                Me.columnIsReport.ColumnType = CType(1, ColumnType)
                Me.columnIsReport.DBIsRequired = True
            End If
            ' IsSampleReport is required and rebound by name.
            Me.columnIsSampleReport = MyBase.Columns("IsSampleReport")
            If (Not (Me.columnIsSampleReport) Is Nothing) Then
                Me.columnIsSampleReport.DataSourceColumnID = New System.Guid("8ad60fdb-b414-45ff-9661-262d6015485c")
                Me.columnIsSampleReport.ColumnType = CType(1, ColumnType)
                Me.columnIsSampleReport.DBIsRequired = True
            End If
            ' IsSMS is required and rebound by name.
            Me.columnIsSMS = MyBase.Columns("IsSMS")
            If (Not (Me.columnIsSMS) Is Nothing) Then
                Me.columnIsSMS.DataSourceColumnID = New System.Guid("adee05b0-883c-4f8c-92c1-9aa8167c73c8")
                Me.columnIsSMS.ColumnType = CType(1, ColumnType)
                Me.columnIsSMS.DBIsRequired = True
            End If
            ' IsTeams is required and rebound by name.
            Me.columnIsTeams = MyBase.Columns("IsTeams")
            If (Not (Me.columnIsTeams) Is Nothing) Then
                Me.columnIsTeams.DataSourceColumnID = New System.Guid("c9f672f9-7e55-4ce0-8810-ce16148c2e23")
                Me.columnIsTeams.ColumnType = CType(1, ColumnType)
                Me.columnIsTeams.DBIsRequired = True
            End If
            ' LabelFieldHeight is rebound by name.
            Me.columnLabelFieldHeight = MyBase.Columns("LabelFieldHeight")
            If (Not (Me.columnLabelFieldHeight) Is Nothing) Then
                Me.columnLabelFieldHeight.DataSourceColumnID = New System.Guid("3cf166dd-03f5-49cd-ae5f-7f195a81dd35")
                Me.columnLabelFieldHeight.ColumnType = CType(1, ColumnType)
                Me.columnLabelFieldHeight.DBIsRequired = False
            End If
            ' LastModifiedBy is rebound. Its 50-character limit is not restated.
            Me.columnLastModifiedBy = MyBase.Columns("LastModifiedBy")
            If (Not (Me.columnLastModifiedBy) Is Nothing) Then
                Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("af9d6299-a75f-41fc-8863-bb503108e1b0")
                Me.columnLastModifiedBy.ColumnType = CType(1, ColumnType)
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            ' LastModifiedDate is rebound by name.
            Me.columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("0667bea8-b42c-4d18-843f-63502ed6fc65")
                Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            ' LastSnapshotTime is rebound by name.
            Me.columnLastSnapshotTime = MyBase.Columns("LastSnapshotTime")
            If (Not (Me.columnLastSnapshotTime) Is Nothing) Then
                Me.columnLastSnapshotTime.DataSourceColumnID = New System.Guid("bbc63101-04aa-4731-b005-d6995d178d4a")
                ' ColumnType 2, unlike the other date columns.
                Me.columnLastSnapshotTime.ColumnType = CType(2, ColumnType)
                Me.columnLastSnapshotTime.DBIsRequired = False
            End If
            ' LinkedReportDatabase is rebound. Its 128-character limit is not restated.
            Me.columnLinkedReportDatabase = MyBase.Columns("LinkedReportDatabase")
            If (Not (Me.columnLinkedReportDatabase) Is Nothing) Then
                Me.columnLinkedReportDatabase.DataSourceColumnID = New System.Guid("64965a72-4e38-4b40-966f-55cb8a73e7dc")
                Me.columnLinkedReportDatabase.ColumnType = CType(1, ColumnType)
                Me.columnLinkedReportDatabase.DBIsRequired = False
            End If
            ' LinkedReportID is rebound by name.
            Me.columnLinkedReportID = MyBase.Columns("LinkedReportID")
            If (Not (Me.columnLinkedReportID) Is Nothing) Then
                Me.columnLinkedReportID.DataSourceColumnID = New System.Guid("fcec688c-ea40-4cb8-9aa6-8c14e6fc2ff5")
                Me.columnLinkedReportID.ColumnType = CType(1, ColumnType)
                Me.columnLinkedReportID.DBIsRequired = False
            End If
            ' MatrixOrientationID is rebound by name.
            Me.columnMatrixOrientationID = MyBase.Columns("MatrixOrientationID")
            If (Not (Me.columnMatrixOrientationID) Is Nothing) Then
                Me.columnMatrixOrientationID.DataSourceColumnID = New System.Guid("2f8feb65-1f25-43cb-8942-00f7101e501d")
                Me.columnMatrixOrientationID.ColumnType = CType(1, ColumnType)
                Me.columnMatrixOrientationID.DBIsRequired = False
            End If
            ' MaxRowLimitForChart is rebound by name.
            Me.columnMaxRowLimitForChart = MyBase.Columns("MaxRowLimitForChart")
            If (Not (Me.columnMaxRowLimitForChart) Is Nothing) Then
                Me.columnMaxRowLimitForChart.DataSourceColumnID = New System.Guid("427f0769-1dd3-4b50-af57-3e77bf76ec14")
                Me.columnMaxRowLimitForChart.ColumnType = CType(1, ColumnType)
                Me.columnMaxRowLimitForChart.DBIsRequired = False
            End If
            ' MaxRowLimitForReport is rebound by name.
            Me.columnMaxRowLimitForReport = MyBase.Columns("MaxRowLimitForReport")
            If (Not (Me.columnMaxRowLimitForReport) Is Nothing) Then
                Me.columnMaxRowLimitForReport.DataSourceColumnID = New System.Guid("945d19f7-cd3c-4eaa-ba32-cd45979e7921")
                Me.columnMaxRowLimitForReport.ColumnType = CType(1, ColumnType)
                Me.columnMaxRowLimitForReport.DBIsRequired = False
            End If
            ' MessageRecordingOptionID is rebound by name.
            Me.columnMessageRecordingOptionID = MyBase.Columns("MessageRecordingOptionID")
            If (Not (Me.columnMessageRecordingOptionID) Is Nothing) Then
                Me.columnMessageRecordingOptionID.DataSourceColumnID = New System.Guid("2ba34910-4295-4b53-9012-1419816d8177")
                Me.columnMessageRecordingOptionID.ColumnType = CType(1, ColumnType)
                Me.columnMessageRecordingOptionID.DBIsRequired = False
            End If
            ' PaperDataRegionTypeID is rebound by name.
            Me.columnPaperDataRegionTypeID = MyBase.Columns("PaperDataRegionTypeID")
            If (Not (Me.columnPaperDataRegionTypeID) Is Nothing) Then
                Me.columnPaperDataRegionTypeID.DataSourceColumnID = New System.Guid("cc4b36fa-cabd-4dac-a27e-3758c011ca61")
                Me.columnPaperDataRegionTypeID.ColumnType = CType(1, ColumnType)
                Me.columnPaperDataRegionTypeID.DBIsRequired = False
            End If
            ' PaperHasGrandTotals is required and rebound by name.
            Me.columnPaperHasGrandTotals = MyBase.Columns("PaperHasGrandTotals")
            If (Not (Me.columnPaperHasGrandTotals) Is Nothing) Then
                Me.columnPaperHasGrandTotals.DataSourceColumnID = New System.Guid("a1cbdf79-3f90-4fbb-916e-347c4fbd35f1")
                Me.columnPaperHasGrandTotals.ColumnType = CType(1, ColumnType)
                Me.columnPaperHasGrandTotals.DBIsRequired = True
            End If
            ' PaperHasHeading is required and rebound by name.
            Me.columnPaperHasHeading = MyBase.Columns("PaperHasHeading")
            If (Not (Me.columnPaperHasHeading) Is Nothing) Then
                Me.columnPaperHasHeading.DataSourceColumnID = New System.Guid("29605854-8523-477d-a33b-59d7f46f9036")
                Me.columnPaperHasHeading.ColumnType = CType(1, ColumnType)
                Me.columnPaperHasHeading.DBIsRequired = True
            End If
            ' PaperHeadingSpace is rebound by name.
            Me.columnPaperHeadingSpace = MyBase.Columns("PaperHeadingSpace")
            If (Not (Me.columnPaperHeadingSpace) Is Nothing) Then
                Me.columnPaperHeadingSpace.DataSourceColumnID = New System.Guid("9d88aea3-6969-4700-bc9f-0919c92e81d4")
                Me.columnPaperHeadingSpace.ColumnType = CType(1, ColumnType)
                Me.columnPaperHeadingSpace.DBIsRequired = False
            End If
            ' PaperIndent is rebound by name.
            Me.columnPaperIndent = MyBase.Columns("PaperIndent")
            If (Not (Me.columnPaperIndent) Is Nothing) Then
                Me.columnPaperIndent.DataSourceColumnID = New System.Guid("4a7c7652-6707-48bb-8052-27393e4232f2")
                Me.columnPaperIndent.ColumnType = CType(1, ColumnType)
                Me.columnPaperIndent.DBIsRequired = False
            End If
            ' PaperLastPageNotes is rebound by name.
            Me.columnPaperLastPageNotes = MyBase.Columns("PaperLastPageNotes")
            If (Not (Me.columnPaperLastPageNotes) Is Nothing) Then
                Me.columnPaperLastPageNotes.DataSourceColumnID = New System.Guid("94d44496-21cf-4fbd-84a3-8efda63f6e96")
                Me.columnPaperLastPageNotes.ColumnType = CType(1, ColumnType)
                Me.columnPaperLastPageNotes.DBIsRequired = False
            End If
            ' PaperLayoutCustom is rebound by name.
            Me.columnPaperLayoutCustom = MyBase.Columns("PaperLayoutCustom")
            If (Not (Me.columnPaperLayoutCustom) Is Nothing) Then
                Me.columnPaperLayoutCustom.DataSourceColumnID = New System.Guid("d7428bbd-881f-48f1-aa78-05ad6584e563")
                Me.columnPaperLayoutCustom.ColumnType = CType(1, ColumnType)
                Me.columnPaperLayoutCustom.DBIsRequired = False
            End If
            ' PaperLayoutOptionID is rebound by name.
            Me.columnPaperLayoutOptionID = MyBase.Columns("PaperLayoutOptionID")
            If (Not (Me.columnPaperLayoutOptionID) Is Nothing) Then
                Me.columnPaperLayoutOptionID.DataSourceColumnID = New System.Guid("caa5ce76-85e9-4239-b077-2e861d4c25e0")
                Me.columnPaperLayoutOptionID.ColumnType = CType(1, ColumnType)
                Me.columnPaperLayoutOptionID.DBIsRequired = False
            End If
            ' PaperRepeatLabelsOnAllHeadings is required and rebound by name.
            Me.columnPaperRepeatLabelsOnAllHeadings = MyBase.Columns("PaperRepeatLabelsOnAllHeadings")
            If (Not (Me.columnPaperRepeatLabelsOnAllHeadings) Is Nothing) Then
                Me.columnPaperRepeatLabelsOnAllHeadings.DataSourceColumnID = New System.Guid("18dc9fef-3f4b-47e0-9d8d-50231de8c997")
                Me.columnPaperRepeatLabelsOnAllHeadings.ColumnType = CType(1, ColumnType)
                Me.columnPaperRepeatLabelsOnAllHeadings.DBIsRequired = True
            End If
            ' PaperReportTemplateName is rebound. Its 50-character limit is not restated.
            Me.columnPaperReportTemplateName = MyBase.Columns("PaperReportTemplateName")
            If (Not (Me.columnPaperReportTemplateName) Is Nothing) Then
                Me.columnPaperReportTemplateName.DataSourceColumnID = New System.Guid("e365147a-a837-4246-8b2f-f9028a60501a")
                Me.columnPaperReportTemplateName.ColumnType = CType(1, ColumnType)
                Me.columnPaperReportTemplateName.DBIsRequired = False
            End If
            ' PaperShowLines is required and rebound by name.
            Me.columnPaperShowLines = MyBase.Columns("PaperShowLines")
            If (Not (Me.columnPaperShowLines) Is Nothing) Then
                Me.columnPaperShowLines.DataSourceColumnID = New System.Guid("c0e7c3e0-b0ec-495e-a1ac-2b2c5f461f5e")
                Me.columnPaperShowLines.ColumnType = CType(1, ColumnType)
                Me.columnPaperShowLines.DBIsRequired = True
            End If
            ' PaperShowTotalsOnHeading is rebound. Its Integer type is not checked here.
            Me.columnPaperShowTotalsOnHeading = MyBase.Columns("PaperShowTotalsOnHeading")
            If (Not (Me.columnPaperShowTotalsOnHeading) Is Nothing) Then
                Me.columnPaperShowTotalsOnHeading.DataSourceColumnID = New System.Guid("30364e9a-aba6-4541-a3c9-e4a9c9e2a08e")
                Me.columnPaperShowTotalsOnHeading.ColumnType = CType(1, ColumnType)
                Me.columnPaperShowTotalsOnHeading.DBIsRequired = False
            End If
            ' PaperStartNewPageOnHeading is rebound by name.
            Me.columnPaperStartNewPageOnHeading = MyBase.Columns("PaperStartNewPageOnHeading")
            If (Not (Me.columnPaperStartNewPageOnHeading) Is Nothing) Then
                Me.columnPaperStartNewPageOnHeading.DataSourceColumnID = New System.Guid("4c866c9b-4257-40ee-a01d-b2059a3c72e4")
                Me.columnPaperStartNewPageOnHeading.ColumnType = CType(1, ColumnType)
                Me.columnPaperStartNewPageOnHeading.DBIsRequired = False
            End If
            ' PersonDataSourceID is rebound by name.
            Me.columnPersonDataSourceID = MyBase.Columns("PersonDataSourceID")
            If (Not (Me.columnPersonDataSourceID) Is Nothing) Then
                Me.columnPersonDataSourceID.DataSourceColumnID = New System.Guid("1d61b048-9402-477b-81af-6e4e4cdb0799")
                Me.columnPersonDataSourceID.ColumnType = CType(1, ColumnType)
                Me.columnPersonDataSourceID.DBIsRequired = False
            End If
            ' PersonDataSourceLinkID is rebound by name.
            Me.columnPersonDataSourceLinkID = MyBase.Columns("PersonDataSourceLinkID")
            If (Not (Me.columnPersonDataSourceLinkID) Is Nothing) Then
                Me.columnPersonDataSourceLinkID.DataSourceColumnID = New System.Guid("c6579d1b-de97-47f9-9412-73040d600344")
                Me.columnPersonDataSourceLinkID.ColumnType = CType(1, ColumnType)
                Me.columnPersonDataSourceLinkID.DBIsRequired = False
            End If
            ' PrintableItem is rebound, and its ColumnType 5 is restated.
            Me.columnPrintableItem = MyBase.Columns("PrintableItem")
            If (Not (Me.columnPrintableItem) Is Nothing) Then
                Me.columnPrintableItem.DataSourceColumnID = New System.Guid("77d10a40-2740-4644-ba3f-68c0decde18f")
                ' ColumnType 5.
                Me.columnPrintableItem.ColumnType = CType(5, ColumnType)
                Me.columnPrintableItem.DBIsRequired = False
            End If
            ' RDLUpdateDataSetsAndDataSources is required and rebound by name.
            Me.columnRDLUpdateDataSetsAndDataSources = MyBase.Columns("RDLUpdateDataSetsAndDataSources")
            If (Not (Me.columnRDLUpdateDataSetsAndDataSources) Is Nothing) Then
                Me.columnRDLUpdateDataSetsAndDataSources.DataSourceColumnID = New System.Guid("6bb215ba-11ad-4e06-bdee-aa6e5bece15c")
                Me.columnRDLUpdateDataSetsAndDataSources.ColumnType = CType(1, ColumnType)
                Me.columnRDLUpdateDataSetsAndDataSources.DBIsRequired = True
            End If
            ' ReportDataViewID is rebound by name.
            Me.columnReportDataViewID = MyBase.Columns("ReportDataViewID")
            If (Not (Me.columnReportDataViewID) Is Nothing) Then
                Me.columnReportDataViewID.DataSourceColumnID = New System.Guid("c06e4ca5-09fa-44ca-aa4c-bc6069a71b07")
                Me.columnReportDataViewID.ColumnType = CType(1, ColumnType)
                Me.columnReportDataViewID.DBIsRequired = False
            End If
            ' ReportID is rebound by name. Its getter returns the field directly.
            Me.columnReportID = MyBase.Columns("ReportID")
            If (Not (Me.columnReportID) Is Nothing) Then
                Me.columnReportID.DataSourceColumnID = New System.Guid("d6f8a552-1f14-4749-82cd-8baf1b485a48")
                Me.columnReportID.ColumnType = CType(1, ColumnType)
                ' AllowDBNull and the primary key are not restated here. They come from
                ' InitClass and the constraint added there.
                Me.columnReportID.DBIsRequired = True
            End If
            ' ReportIDToReplace is rebound by name.
            Me.columnReportIDToReplace = MyBase.Columns("ReportIDToReplace")
            If (Not (Me.columnReportIDToReplace) Is Nothing) Then
                Me.columnReportIDToReplace.DataSourceColumnID = New System.Guid("e2daf387-4508-48f6-ad09-80abe08b95f7")
                Me.columnReportIDToReplace.ColumnType = CType(1, ColumnType)
                Me.columnReportIDToReplace.DBIsRequired = False
            End If
            ' ReportName is required. Its 100-character limit is not restated.
            Me.columnReportName = MyBase.Columns("ReportName")
            If (Not (Me.columnReportName) Is Nothing) Then
                Me.columnReportName.DataSourceColumnID = New System.Guid("25ab3904-e409-45f6-a379-2b6dcc01bd0b")
                Me.columnReportName.ColumnType = CType(1, ColumnType)
                Me.columnReportName.DBIsRequired = True
            End If
            ' ReportSourceID is required and rebound by name.
            Me.columnReportSourceID = MyBase.Columns("ReportSourceID")
            If (Not (Me.columnReportSourceID) Is Nothing) Then
                Me.columnReportSourceID.DataSourceColumnID = New System.Guid("063583ca-9cb7-4d01-914f-df169e6d7234")
                Me.columnReportSourceID.ColumnType = CType(1, ColumnType)
                Me.columnReportSourceID.DBIsRequired = True
            End If
            ' ReportSourceURL is rebound. Its 8000-character limit is not restated.
            Me.columnReportSourceURL = MyBase.Columns("ReportSourceURL")
            If (Not (Me.columnReportSourceURL) Is Nothing) Then
                Me.columnReportSourceURL.DataSourceColumnID = New System.Guid("4c08d791-1de9-4fb7-9417-9ceb0bb4d25a")
                Me.columnReportSourceURL.ColumnType = CType(1, ColumnType)
                Me.columnReportSourceURL.DBIsRequired = False
            End If
            ' ReportTitleOverride is rebound by name.
            Me.columnReportTitleOverride = MyBase.Columns("ReportTitleOverride")
            If (Not (Me.columnReportTitleOverride) Is Nothing) Then
                Me.columnReportTitleOverride.DataSourceColumnID = New System.Guid("44edbd4e-6a25-46f0-a400-68a19f8ba902")
                Me.columnReportTitleOverride.ColumnType = CType(1, ColumnType)
                Me.columnReportTitleOverride.DBIsRequired = False
            End If
            ' ReportTypeID is rebound by name.
            Me.columnReportTypeID = MyBase.Columns("ReportTypeID")
            If (Not (Me.columnReportTypeID) Is Nothing) Then
                Me.columnReportTypeID.DataSourceColumnID = New System.Guid("b12520de-3e17-4c09-bb87-42d3f4a03b29")
                Me.columnReportTypeID.ColumnType = CType(1, ColumnType)
                Me.columnReportTypeID.DBIsRequired = False
            End If
            ' ScaleRangeMaximumValue is rebound by name.
            Me.columnScaleRangeMaximumValue = MyBase.Columns("ScaleRangeMaximumValue")
            If (Not (Me.columnScaleRangeMaximumValue) Is Nothing) Then
                Me.columnScaleRangeMaximumValue.DataSourceColumnID = New System.Guid("758a88ca-b11d-4d33-9788-4bfce3737b2a")
                Me.columnScaleRangeMaximumValue.ColumnType = CType(1, ColumnType)
                Me.columnScaleRangeMaximumValue.DBIsRequired = False
            End If
            ' ScaleRangeMinimumValue is rebound by name.
            Me.columnScaleRangeMinimumValue = MyBase.Columns("ScaleRangeMinimumValue")
            If (Not (Me.columnScaleRangeMinimumValue) Is Nothing) Then
                Me.columnScaleRangeMinimumValue.DataSourceColumnID = New System.Guid("9b79664e-389a-4532-a3c2-726f2ec0bd65")
                Me.columnScaleRangeMinimumValue.ColumnType = CType(1, ColumnType)
                Me.columnScaleRangeMinimumValue.DBIsRequired = False
            End If
            ' ScreenContext is rebound by name.
            Me.columnScreenContext = MyBase.Columns("ScreenContext")
            If (Not (Me.columnScreenContext) Is Nothing) Then
                Me.columnScreenContext.DataSourceColumnID = New System.Guid("7fe4317f-6655-41de-bd01-5ea7c6f1c5b0")
                Me.columnScreenContext.ColumnType = CType(1, ColumnType)
                Me.columnScreenContext.DBIsRequired = False
            End If
            ' SMSPriorityOrder is rebound by name.
            Me.columnSMSPriorityOrder = MyBase.Columns("SMSPriorityOrder")
            If (Not (Me.columnSMSPriorityOrder) Is Nothing) Then
                Me.columnSMSPriorityOrder.DataSourceColumnID = New System.Guid("a790cc95-bb71-4839-976c-25c7eaad1bf4")
                Me.columnSMSPriorityOrder.ColumnType = CType(1, ColumnType)
                Me.columnSMSPriorityOrder.DBIsRequired = False
            End If
            ' SMSRecipientText is rebound by name.
            Me.columnSMSRecipientText = MyBase.Columns("SMSRecipientText")
            If (Not (Me.columnSMSRecipientText) Is Nothing) Then
                Me.columnSMSRecipientText.DataSourceColumnID = New System.Guid("5821739a-91de-45af-aef4-1fa8922ff0fe")
                Me.columnSMSRecipientText.ColumnType = CType(1, ColumnType)
                Me.columnSMSRecipientText.DBIsRequired = False
            End If
            ' SMSText is rebound by name.
            Me.columnSMSText = MyBase.Columns("SMSText")
            If (Not (Me.columnSMSText) Is Nothing) Then
                Me.columnSMSText.DataSourceColumnID = New System.Guid("02154daa-a743-4999-a814-b2dc0fa64e7f")
                Me.columnSMSText.ColumnType = CType(1, ColumnType)
                Me.columnSMSText.DBIsRequired = False
            End If
            ' SQLReportPath is rebound by name.
            Me.columnSQLReportPath = MyBase.Columns("SQLReportPath")
            If (Not (Me.columnSQLReportPath) Is Nothing) Then
                Me.columnSQLReportPath.DataSourceColumnID = New System.Guid("0013cb69-d697-4dcc-a6ff-a918edcc3cd5")
                Me.columnSQLReportPath.ColumnType = CType(1, ColumnType)
                Me.columnSQLReportPath.DBIsRequired = False
            End If
            ' SQLReportServer is rebound by name.
            Me.columnSQLReportServer = MyBase.Columns("SQLReportServer")
            If (Not (Me.columnSQLReportServer) Is Nothing) Then
                Me.columnSQLReportServer.DataSourceColumnID = New System.Guid("9359f704-739c-4b13-b80b-059e617e3e65")
                Me.columnSQLReportServer.ColumnType = CType(1, ColumnType)
                Me.columnSQLReportServer.DBIsRequired = False
            End If
            ' TitleAlignID is rebound by name.
            Me.columnTitleAlignID = MyBase.Columns("TitleAlignID")
            If (Not (Me.columnTitleAlignID) Is Nothing) Then
                Me.columnTitleAlignID.DataSourceColumnID = New System.Guid("690991e6-8ae8-4033-a949-ebc10ded0341")
                Me.columnTitleAlignID.ColumnType = CType(1, ColumnType)
                Me.columnTitleAlignID.DBIsRequired = False
            End If
            ' TitleBackColour is rebound by name.
            Me.columnTitleBackColour = MyBase.Columns("TitleBackColour")
            If (Not (Me.columnTitleBackColour) Is Nothing) Then
                Me.columnTitleBackColour.DataSourceColumnID = New System.Guid("6b0bb60c-6489-4779-98c4-e1d3120519aa")
                Me.columnTitleBackColour.ColumnType = CType(1, ColumnType)
                Me.columnTitleBackColour.DBIsRequired = False
            End If
            ' TitleCaseID is rebound by name.
            Me.columnTitleCaseID = MyBase.Columns("TitleCaseID")
            If (Not (Me.columnTitleCaseID) Is Nothing) Then
                Me.columnTitleCaseID.DataSourceColumnID = New System.Guid("c85d947a-eb55-4ec2-a6c4-e0460db0717a")
                Me.columnTitleCaseID.ColumnType = CType(1, ColumnType)
                Me.columnTitleCaseID.DBIsRequired = False
            End If
            ' TitleFontColour is rebound by name.
            Me.columnTitleFontColour = MyBase.Columns("TitleFontColour")
            If (Not (Me.columnTitleFontColour) Is Nothing) Then
                Me.columnTitleFontColour.DataSourceColumnID = New System.Guid("70070074-761b-465c-ad87-d0acfff2df7a")
                Me.columnTitleFontColour.ColumnType = CType(1, ColumnType)
                Me.columnTitleFontColour.DBIsRequired = False
            End If
            ' TitleFontName is rebound by name.
            Me.columnTitleFontName = MyBase.Columns("TitleFontName")
            If (Not (Me.columnTitleFontName) Is Nothing) Then
                Me.columnTitleFontName.DataSourceColumnID = New System.Guid("226a456c-865d-40c2-aeaa-a361fec89cd4")
                Me.columnTitleFontName.ColumnType = CType(1, ColumnType)
                Me.columnTitleFontName.DBIsRequired = False
            End If
            ' TitleFontSize is rebound. Its Short type is not checked.
            Me.columnTitleFontSize = MyBase.Columns("TitleFontSize")
            If (Not (Me.columnTitleFontSize) Is Nothing) Then
                Me.columnTitleFontSize.DataSourceColumnID = New System.Guid("91eb2bf5-fe08-4a4b-8cb9-e6ad351bc567")
                Me.columnTitleFontSize.ColumnType = CType(1, ColumnType)
                Me.columnTitleFontSize.DBIsRequired = False
            End If
            ' TitleIsBold is required and rebound by name.
            Me.columnTitleIsBold = MyBase.Columns("TitleIsBold")
            If (Not (Me.columnTitleIsBold) Is Nothing) Then
                Me.columnTitleIsBold.DataSourceColumnID = New System.Guid("40d43dbd-f7ee-4185-90b2-3d27822b513b")
                Me.columnTitleIsBold.ColumnType = CType(1, ColumnType)
                Me.columnTitleIsBold.DBIsRequired = True
            End If
            ' TitleIsItalic is required and rebound by name.
            Me.columnTitleIsItalic = MyBase.Columns("TitleIsItalic")
            If (Not (Me.columnTitleIsItalic) Is Nothing) Then
                Me.columnTitleIsItalic.DataSourceColumnID = New System.Guid("531f9d2b-b211-406a-8181-e0a3c4ad780d")
                Me.columnTitleIsItalic.ColumnType = CType(1, ColumnType)
                Me.columnTitleIsItalic.DBIsRequired = True
            End If
            ' TitleIsUnderline is required and rebound by name.
            Me.columnTitleIsUnderline = MyBase.Columns("TitleIsUnderline")
            If (Not (Me.columnTitleIsUnderline) Is Nothing) Then
                Me.columnTitleIsUnderline.DataSourceColumnID = New System.Guid("6921d317-4194-410a-8236-038d7f50678e")
                Me.columnTitleIsUnderline.ColumnType = CType(1, ColumnType)
                Me.columnTitleIsUnderline.DBIsRequired = True
            End If
            ' Tooltip is rebound by name.
            Me.columnTooltip = MyBase.Columns("Tooltip")
            If (Not (Me.columnTooltip) Is Nothing) Then
                Me.columnTooltip.DataSourceColumnID = New System.Guid("e194f712-4226-4a78-b099-4bcba3c2507c")
                Me.columnTooltip.ColumnType = CType(1, ColumnType)
                Me.columnTooltip.DBIsRequired = False
            End If
            ' UseCollapsibleHeadingsByDefault is required and rebound by name.
            Me.columnUseCollapsibleHeadingsByDefault = MyBase.Columns("UseCollapsibleHeadingsByDefault")
            If (Not (Me.columnUseCollapsibleHeadingsByDefault) Is Nothing) Then
                Me.columnUseCollapsibleHeadingsByDefault.DataSourceColumnID = New System.Guid("b7e22be3-01e4-4972-bc67-9c51a5130bee")
                Me.columnUseCollapsibleHeadingsByDefault.ColumnType = CType(1, ColumnType)
                Me.columnUseCollapsibleHeadingsByDefault.DBIsRequired = True
            End If
            ' UseDocumentDiary is required and rebound by name.
            Me.columnUseDocumentDiary = MyBase.Columns("UseDocumentDiary")
            If (Not (Me.columnUseDocumentDiary) Is Nothing) Then
                Me.columnUseDocumentDiary.DataSourceColumnID = New System.Guid("b6fca1c1-aa38-4a8c-9e56-53f7f6885607")
                Me.columnUseDocumentDiary.ColumnType = CType(1, ColumnType)
                Me.columnUseDocumentDiary.DBIsRequired = True
            End If
            ' UseGlobalSignature is required and rebound by name.
            Me.columnUseGlobalSignature = MyBase.Columns("UseGlobalSignature")
            If (Not (Me.columnUseGlobalSignature) Is Nothing) Then
                Me.columnUseGlobalSignature.DataSourceColumnID = New System.Guid("5549d5cb-5d4c-471b-83de-ffe4371a7ab5")
                Me.columnUseGlobalSignature.ColumnType = CType(1, ColumnType)
                Me.columnUseGlobalSignature.DBIsRequired = True
            End If
            ' UseOfflineData is required and rebound by name.
            Me.columnUseOfflineData = MyBase.Columns("UseOfflineData")
            If (Not (Me.columnUseOfflineData) Is Nothing) Then
                Me.columnUseOfflineData.DataSourceColumnID = New System.Guid("d2ef3d72-5ac0-4aa7-953e-bbb34c31b3f1")
                Me.columnUseOfflineData.ColumnType = CType(1, ColumnType)
                Me.columnUseOfflineData.DBIsRequired = True
            End If
            ' UseOnlineData is required and rebound by name.
            Me.columnUseOnlineData = MyBase.Columns("UseOnlineData")
            If (Not (Me.columnUseOnlineData) Is Nothing) Then
                Me.columnUseOnlineData.DataSourceColumnID = New System.Guid("af4aafad-99f1-4eb1-adf8-7bb24b580319")
                Me.columnUseOnlineData.ColumnType = CType(1, ColumnType)
                Me.columnUseOnlineData.DBIsRequired = True
            End If
            ' UseUserSignatureByDefault is the last block and is required.
            Me.columnUseUserSignatureByDefault = MyBase.Columns("UseUserSignatureByDefault")
            If (Not (Me.columnUseUserSignatureByDefault) Is Nothing) Then
                Me.columnUseUserSignatureByDefault.DataSourceColumnID = New System.Guid("1878d0c7-141c-44f5-8f00-ad86ef54dcfd")
                Me.columnUseUserSignatureByDefault.ColumnType = CType(1, ColumnType)
                Me.columnUseUserSignatureByDefault.DBIsRequired = True
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds every column in one order: create it, add it to Columns, then set ColumnType,
    ''' DBIsRequired and, for most strings, MaxLength. Each setting follows the Add call, so it
    ''' applies to the object the table holds. The constraint and InitVars come last because
    ''' they rely on the columns being present.
    ''' </summary>
    Private Sub InitClass()
        ' This is set before any column is added. Elsewhere the optional columns are looked up
        ' again by name in their getters, so code here copes with those columns not being
        ' bound.
        Me.CanRemoveColumnsNotNeeded = True
        ' The arguments are the column name, data type, Nothing, the XML mapping and the
        ' column identifier. MappingType.Element writes the value as a child element when the
        ' table is serialised to XML. The identifier must match the one InitVars assigns.
        Me.columnByDefaultSendEmailToUserOnError = New FENSALIXDataColumn("ByDefaultSendEmailToUserOnError", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("95460b93-e1af-4cd8-a0f9-e76acf2d4d49"))
        ' Adding to Columns makes this table the column's owner. Columns.Add rejects a second
        ' column with the same name.
        MyBase.Columns.Add(Me.columnByDefaultSendEmailToUserOnError)
        ' Set after Add, so the value lands on the column object this table now holds.
        Me.columnByDefaultSendEmailToUserOnError.ColumnType = CType(1, ColumnType)
        Me.columnByDefaultSendEmailToUserOnError.DBIsRequired = True
        ' The second column created. Its identifier must match the one InitVars gives it.
        Me.columnCanAccessAdvancedEmailOptions = New FENSALIXDataColumn("CanAccessAdvancedEmailOptions", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("972c5157-4643-43bf-85ca-184f94712eb2"))
        MyBase.Columns.Add(Me.columnCanAccessAdvancedEmailOptions)
        Me.columnCanAccessAdvancedEmailOptions.ColumnType = CType(1, ColumnType)
        Me.columnCanAccessAdvancedEmailOptions.DBIsRequired = True
        Me.columnCanChangeColumns = New FENSALIXDataColumn("CanChangeColumns", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9768428b-d365-417e-a001-668b75d4626a"))
        MyBase.Columns.Add(Me.columnCanChangeColumns)
        Me.columnCanChangeColumns.ColumnType = CType(1, ColumnType)
        Me.columnCanChangeColumns.DBIsRequired = True
        Me.columnCanModifyMessageData = New FENSALIXDataColumn("CanModifyMessageData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c894ffab-8103-47d8-9766-9cc4ed289b28"))
        MyBase.Columns.Add(Me.columnCanModifyMessageData)
        Me.columnCanModifyMessageData.ColumnType = CType(1, ColumnType)
        Me.columnCanModifyMessageData.DBIsRequired = True
        Me.columnCanModifyMessageTemplate = New FENSALIXDataColumn("CanModifyMessageTemplate", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("0a330388-4545-46ec-87ce-525c7ebaca20"))
        MyBase.Columns.Add(Me.columnCanModifyMessageTemplate)
        Me.columnCanModifyMessageTemplate.ColumnType = CType(1, ColumnType)
        Me.columnCanModifyMessageTemplate.DBIsRequired = True
        Me.columnCanModifyProcessedMessages = New FENSALIXDataColumn("CanModifyProcessedMessages", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("982d73a4-79b6-47f2-8433-e3f3a62d195f"))
        MyBase.Columns.Add(Me.columnCanModifyProcessedMessages)
        Me.columnCanModifyProcessedMessages.ColumnType = CType(1, ColumnType)
        Me.columnCanModifyProcessedMessages.DBIsRequired = True
        ' The first string column with a length limit.
        Me.columnCategories = New FENSALIXDataColumn("Categories", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("59882515-9a2e-43a6-a747-704992dd1085"))
        MyBase.Columns.Add(Me.columnCategories)
        Me.columnCategories.ColumnType = CType(1, ColumnType)
        Me.columnCategories.DBIsRequired = False
        ' MaxLength is checked when a value is set. A 255-character value is kept, but a
        ' 256-character value raises an exception instead of being cut.
        Me.columnCategories.MaxLength = 255
        ' A required Boolean. No AllowDBNull is set for it.
        Me.columnCcMessageToUser = New FENSALIXDataColumn("CcMessageToUser", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("485a52d2-7c35-4952-8b1e-5c2be7a0a769"))
        MyBase.Columns.Add(Me.columnCcMessageToUser)
        Me.columnCcMessageToUser.ColumnType = CType(1, ColumnType)
        Me.columnCcMessageToUser.DBIsRequired = True
        ' Byte, so only 0 to 255 can be stored. Setting 256 or -1 fails conversion and the
        ' value is not stored.
        Me.columnChart3DOptions = New FENSALIXDataColumn("Chart3DOptions", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("b497dd37-456c-4073-bbbb-cca28f9d1d4c"))
        MyBase.Columns.Add(Me.columnChart3DOptions)
        Me.columnChart3DOptions.ColumnType = CType(1, ColumnType)
        Me.columnChart3DOptions.DBIsRequired = False
        ' Integer colour value with no range set, so any Int32 value fits.
        Me.columnChartBackColour = New FENSALIXDataColumn("ChartBackColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("14b754df-8a24-4fe4-8dd3-5fe6486b5979"))
        MyBase.Columns.Add(Me.columnChartBackColour)
        Me.columnChartBackColour.ColumnType = CType(1, ColumnType)
        Me.columnChartBackColour.DBIsRequired = False
        ' Decimal with no precision or scale set here, so a value such as 12.345 is stored as
        ' given.
        Me.columnChartHeight = New FENSALIXDataColumn("ChartHeight", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("d32c4a67-e82b-436b-a09c-d8e7f8c48394"))
        MyBase.Columns.Add(Me.columnChartHeight)
        Me.columnChartHeight.ColumnType = CType(1, ColumnType)
        Me.columnChartHeight.DBIsRequired = False
        ' Byte, so values from 0 to 255 fit.
        Me.columnChartPaletteID = New FENSALIXDataColumn("ChartPaletteID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("70cdb4da-481a-4831-a4b3-b696d250b71a"))
        MyBase.Columns.Add(Me.columnChartPaletteID)
        Me.columnChartPaletteID.ColumnType = CType(1, ColumnType)
        Me.columnChartPaletteID.DBIsRequired = False
        ' Integer colour with no range set.
        Me.columnChartScaleColour = New FENSALIXDataColumn("ChartScaleColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("7bb25d58-df67-42fc-85cf-80c126f60e25"))
        MyBase.Columns.Add(Me.columnChartScaleColour)
        Me.columnChartScaleColour.ColumnType = CType(1, ColumnType)
        Me.columnChartScaleColour.DBIsRequired = False
        ' Required Boolean chart flag.
        Me.columnChartShowAxisLabels = New FENSALIXDataColumn("ChartShowAxisLabels", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("45c209a8-2e36-4626-aa3c-9cc57941d586"))
        MyBase.Columns.Add(Me.columnChartShowAxisLabels)
        Me.columnChartShowAxisLabels.ColumnType = CType(1, ColumnType)
        Me.columnChartShowAxisLabels.DBIsRequired = True
        Me.columnChartShowAxisLines = New FENSALIXDataColumn("ChartShowAxisLines", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("31a04dfd-0c9f-402b-9719-4cff2ebef6e8"))
        MyBase.Columns.Add(Me.columnChartShowAxisLines)
        Me.columnChartShowAxisLines.ColumnType = CType(1, ColumnType)
        Me.columnChartShowAxisLines.DBIsRequired = True
        Me.columnChartShowBorders = New FENSALIXDataColumn("ChartShowBorders", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c8c5dd12-e25a-4b2a-93ad-564441c10761"))
        MyBase.Columns.Add(Me.columnChartShowBorders)
        Me.columnChartShowBorders.ColumnType = CType(1, ColumnType)
        Me.columnChartShowBorders.DBIsRequired = True
        Me.columnChartShowLegend = New FENSALIXDataColumn("ChartShowLegend", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c80a794b-377c-46be-8e11-509e75b2dfd4"))
        MyBase.Columns.Add(Me.columnChartShowLegend)
        Me.columnChartShowLegend.ColumnType = CType(1, ColumnType)
        Me.columnChartShowLegend.DBIsRequired = True
        Me.columnChartShowLegendDashBoard = New FENSALIXDataColumn("ChartShowLegendDashBoard", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("f58cb578-5332-4ee4-97d3-8966b755c265"))
        MyBase.Columns.Add(Me.columnChartShowLegendDashBoard)
        Me.columnChartShowLegendDashBoard.ColumnType = CType(1, ColumnType)
        Me.columnChartShowLegendDashBoard.DBIsRequired = True
        ' Optional Byte chart type.
        Me.columnChartTypeID = New FENSALIXDataColumn("ChartTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("80c03087-2a3c-4bda-b6ef-89dea9353207"))
        MyBase.Columns.Add(Me.columnChartTypeID)
        Me.columnChartTypeID.ColumnType = CType(1, ColumnType)
        Me.columnChartTypeID.DBIsRequired = False
        ' Integer with ColumnType 5, set below.
        Me.columnCountOfMessages = New FENSALIXDataColumn("CountOfMessages", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("5882c611-8ddb-4d0f-a17d-3eefaf864156"))
        MyBase.Columns.Add(Me.columnCountOfMessages)
        ' ColumnType 5 here must match the 5 set for this column in InitVars, unlike the 1
        ' most columns carry.
        Me.columnCountOfMessages.ColumnType = CType(5, ColumnType)
        Me.columnCountOfMessages.DBIsRequired = False
        ' String with a 50-character limit, set below.
        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("6b29a4eb-15a8-4f38-b0ad-fc0054d8eec2"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
        Me.columnCreatedBy.DBIsRequired = False
        ' Up to 50 characters. A 51-character user name is rejected when set.
        Me.columnCreatedBy.MaxLength = 50
        ' Date column, optional.
        Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("d5635d58-5a93-48fa-9c5d-77154b18318b"))
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
        Me.columnCreatedDate.DBIsRequired = False
        ' This Guid column has no relation or foreign-key constraint in this table. Any value
        ' is accepted, including one that matches no report.
        Me.columnDashboardAlternateReportID = New FENSALIXDataColumn("DashboardAlternateReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a16002d8-47a8-4673-bee3-79725f89639c"))
        MyBase.Columns.Add(Me.columnDashboardAlternateReportID)
        Me.columnDashboardAlternateReportID.ColumnType = CType(1, ColumnType)
        Me.columnDashboardAlternateReportID.DBIsRequired = False
        ' String with ColumnType 2.
        Me.columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("3e76f8f2-eaaf-4cdc-9a68-cac01f93b3d7"))
        MyBase.Columns.Add(Me.columnDataSourceCaption)
        Me.columnDataSourceCaption.ColumnType = CType(2, ColumnType)
        Me.columnDataSourceCaption.DBIsRequired = False
        ' Up to 128 characters. This column carries ColumnType 2, and InitVars must restate
        ' the same value.
        Me.columnDataSourceCaption.MaxLength = 128
        ' String with a 255-character limit.
        Me.columnDataSourceCaptionOverride = New FENSALIXDataColumn("DataSourceCaptionOverride", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("774d5cba-e9c5-4d76-8979-048dce107421"))
        MyBase.Columns.Add(Me.columnDataSourceCaptionOverride)
        Me.columnDataSourceCaptionOverride.ColumnType = CType(1, ColumnType)
        Me.columnDataSourceCaptionOverride.DBIsRequired = False
        Me.columnDataSourceCaptionOverride.MaxLength = 255
        ' Optional Guid.
        Me.columnDataSourceDataViewID = New FENSALIXDataColumn("DataSourceDataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("90c2aff8-fe02-464a-b888-53109b9fb271"))
        MyBase.Columns.Add(Me.columnDataSourceDataViewID)
        Me.columnDataSourceDataViewID.ColumnType = CType(1, ColumnType)
        Me.columnDataSourceDataViewID.DBIsRequired = False
        ' String with ColumnType 5 and a 4000-character limit.
        Me.columnDataSourceDescription = New FENSALIXDataColumn("DataSourceDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("44d92efa-6f61-458e-9d10-f7d601d082a8"))
        MyBase.Columns.Add(Me.columnDataSourceDescription)
        Me.columnDataSourceDescription.ColumnType = CType(5, ColumnType)
        Me.columnDataSourceDescription.DBIsRequired = False
        ' Up to 4000 characters. This column carries ColumnType 5, the same as CountOfMessages
        ' and PrintableItem.
        Me.columnDataSourceDescription.MaxLength = 4000
        ' Optional Guid, distinct from the table's own DataSourceID property.
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("0ca2c9e8-01c8-42bc-a78c-15d069e6ec11"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
        Me.columnDataSourceID.DBIsRequired = False
        ' String with ColumnType 2 and a 128-character limit.
        Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e8aeb0df-a274-4eae-b167-f12a50f2dd1f"))
        MyBase.Columns.Add(Me.columnDataSourceName)
        Me.columnDataSourceName.ColumnType = CType(2, ColumnType)
        Me.columnDataSourceName.DBIsRequired = False
        ' Up to 128 characters, with ColumnType 2 like DataSourceCaption.
        Me.columnDataSourceName.MaxLength = 128
        ' Required Integer.
        Me.columnDefaultDataSourceTypeToUse = New FENSALIXDataColumn("DefaultDataSourceTypeToUse", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("6c7807a8-4ce6-4b95-939f-a0db8b7d789b"))
        MyBase.Columns.Add(Me.columnDefaultDataSourceTypeToUse)
        Me.columnDefaultDataSourceTypeToUse.ColumnType = CType(1, ColumnType)
        Me.columnDefaultDataSourceTypeToUse.DBIsRequired = True
        ' Optional Integer.
        Me.columnDefaultFrozenColumns = New FENSALIXDataColumn("DefaultFrozenColumns", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("e04e201d-2399-41dd-b510-e79dd2b4d3b1"))
        MyBase.Columns.Add(Me.columnDefaultFrozenColumns)
        Me.columnDefaultFrozenColumns.ColumnType = CType(1, ColumnType)
        Me.columnDefaultFrozenColumns.DBIsRequired = False
        ' Required Boolean.
        Me.columnDocumentEditExternally = New FENSALIXDataColumn("DocumentEditExternally", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("31695ed8-b24e-4333-829f-911600e77c7d"))
        MyBase.Columns.Add(Me.columnDocumentEditExternally)
        Me.columnDocumentEditExternally.ColumnType = CType(1, ColumnType)
        Me.columnDocumentEditExternally.DBIsRequired = True
        ' Optional Byte.
        Me.columnDocumentPriorityOrder = New FENSALIXDataColumn("DocumentPriorityOrder", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("9b16683c-1c74-4a08-a39c-bd37a9f33eec"))
        MyBase.Columns.Add(Me.columnDocumentPriorityOrder)
        Me.columnDocumentPriorityOrder.ColumnType = CType(1, ColumnType)
        Me.columnDocumentPriorityOrder.DBIsRequired = False
        ' No MaxLength is set, so the table accepts text of any length here.
        Me.columnDocumentText = New FENSALIXDataColumn("DocumentText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e6d853b6-5e7a-40f6-938f-b8c402770910"))
        MyBase.Columns.Add(Me.columnDocumentText)
        Me.columnDocumentText.ColumnType = CType(1, ColumnType)
        Me.columnDocumentText.DBIsRequired = False
        ' Optional Byte.
        Me.columnDocumentTypeID = New FENSALIXDataColumn("DocumentTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("ea628d96-9e0a-405d-b065-66e437c61321"))
        MyBase.Columns.Add(Me.columnDocumentTypeID)
        Me.columnDocumentTypeID.ColumnType = CType(1, ColumnType)
        Me.columnDocumentTypeID.DBIsRequired = False
        ' Optional text with no limit.
        Me.columnEmailBCCAddressText = New FENSALIXDataColumn("EmailBCCAddressText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("7b254787-8a6c-4c92-95c8-9c0f759a1c0a"))
        MyBase.Columns.Add(Me.columnEmailBCCAddressText)
        Me.columnEmailBCCAddressText.ColumnType = CType(1, ColumnType)
        Me.columnEmailBCCAddressText.DBIsRequired = False
        ' Optional text with no limit.
        Me.columnEmailBodyText = New FENSALIXDataColumn("EmailBodyText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b58e1766-95f2-42b2-822e-e6a73200de1b"))
        MyBase.Columns.Add(Me.columnEmailBodyText)
        Me.columnEmailBodyText.ColumnType = CType(1, ColumnType)
        Me.columnEmailBodyText.DBIsRequired = False
        ' Optional text with no limit.
        Me.columnEmailCCAddressText = New FENSALIXDataColumn("EmailCCAddressText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("97b77e83-a65c-40b5-9d52-1bc186a91601"))
        MyBase.Columns.Add(Me.columnEmailCCAddressText)
        Me.columnEmailCCAddressText.ColumnType = CType(1, ColumnType)
        Me.columnEmailCCAddressText.DBIsRequired = False
        ' Optional Byte.
        Me.columnEmailFormatID = New FENSALIXDataColumn("EmailFormatID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("15b700a7-1d93-4b86-81c7-06e67c7012cc"))
        MyBase.Columns.Add(Me.columnEmailFormatID)
        Me.columnEmailFormatID.ColumnType = CType(1, ColumnType)
        Me.columnEmailFormatID.DBIsRequired = False
        ' String with a 100-character limit.
        Me.columnEmailFromAddress = New FENSALIXDataColumn("EmailFromAddress", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a6f73f28-dc3d-45ca-b0b0-b28f404fefb6"))
        MyBase.Columns.Add(Me.columnEmailFromAddress)
        Me.columnEmailFromAddress.ColumnType = CType(1, ColumnType)
        Me.columnEmailFromAddress.DBIsRequired = False
        ' Up to 100 characters for the sender address.
        Me.columnEmailFromAddress.MaxLength = 100
        ' Optional Byte.
        Me.columnEmailPriorityOrder = New FENSALIXDataColumn("EmailPriorityOrder", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("80bd1ca6-b75f-418a-92e8-af5742967e09"))
        MyBase.Columns.Add(Me.columnEmailPriorityOrder)
        Me.columnEmailPriorityOrder.ColumnType = CType(1, ColumnType)
        Me.columnEmailPriorityOrder.DBIsRequired = False
        ' String with a 256-character limit.
        Me.columnEmailSubject = New FENSALIXDataColumn("EmailSubject", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("198a1718-d312-447e-b4dd-8592b3a4538e"))
        MyBase.Columns.Add(Me.columnEmailSubject)
        Me.columnEmailSubject.ColumnType = CType(1, ColumnType)
        Me.columnEmailSubject.DBIsRequired = False
        ' Up to 256 characters. A 257-character subject is rejected when set.
        Me.columnEmailSubject.MaxLength = 256
        ' Optional text with no limit.
        Me.columnEmailToAddressText = New FENSALIXDataColumn("EmailToAddressText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("61eeb90f-df23-4da2-b8a1-2808eff3e5df"))
        MyBase.Columns.Add(Me.columnEmailToAddressText)
        Me.columnEmailToAddressText.ColumnType = CType(1, ColumnType)
        Me.columnEmailToAddressText.DBIsRequired = False
        ' String with a 31-character limit.
        Me.columnExcelExportSheetName = New FENSALIXDataColumn("ExcelExportSheetName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("22f18020-8b08-4447-b1fa-9a643ee0d3b0"))
        MyBase.Columns.Add(Me.columnExcelExportSheetName)
        Me.columnExcelExportSheetName.ColumnType = CType(1, ColumnType)
        Me.columnExcelExportSheetName.DBIsRequired = False
        ' Up to 31 characters. A 31-character sheet name fits, but 32 characters raises an
        ' exception on set.
        Me.columnExcelExportSheetName.MaxLength = 31
        ' String with a 5-character limit.
        Me.columnExportColumnDelimiter = New FENSALIXDataColumn("ExportColumnDelimiter", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("caf74ec5-fcda-41e6-b426-c878c7f0d775"))
        MyBase.Columns.Add(Me.columnExportColumnDelimiter)
        Me.columnExportColumnDelimiter.ColumnType = CType(1, ColumnType)
        Me.columnExportColumnDelimiter.DBIsRequired = False
        ' Up to 5 characters, so a single character or a short multi-character separator fits.
        Me.columnExportColumnDelimiter.MaxLength = 5
        ' String with an 8-character limit.
        Me.columnExportFileExtension = New FENSALIXDataColumn("ExportFileExtension", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("13f52a06-31e6-4022-9805-7796182c9e6f"))
        MyBase.Columns.Add(Me.columnExportFileExtension)
        Me.columnExportFileExtension.ColumnType = CType(1, ColumnType)
        Me.columnExportFileExtension.DBIsRequired = False
        ' Up to 8 characters including any dot, so ".xlsx" at 5 characters fits.
        Me.columnExportFileExtension.MaxLength = 8
        ' Optional Byte.
        Me.columnExportFormatID = New FENSALIXDataColumn("ExportFormatID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("8806715e-f504-4d8d-b703-fda11d5264ef"))
        MyBase.Columns.Add(Me.columnExportFormatID)
        Me.columnExportFormatID.ColumnType = CType(1, ColumnType)
        Me.columnExportFormatID.DBIsRequired = False
        ' Required Boolean.
        Me.columnExportIncludeHeader = New FENSALIXDataColumn("ExportIncludeHeader", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a3b47080-928f-453d-982a-78bd52a35e7c"))
        MyBase.Columns.Add(Me.columnExportIncludeHeader)
        Me.columnExportIncludeHeader.ColumnType = CType(1, ColumnType)
        Me.columnExportIncludeHeader.DBIsRequired = True
        ' Required Boolean.
        Me.columnExportUseQuotes = New FENSALIXDataColumn("ExportUseQuotes", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("de6dc70d-f23f-4eb0-83bf-ba9534081c4d"))
        MyBase.Columns.Add(Me.columnExportUseQuotes)
        Me.columnExportUseQuotes.ColumnType = CType(1, ColumnType)
        Me.columnExportUseQuotes.DBIsRequired = True
        ' Required Boolean.
        Me.columnExportXMLAttributes = New FENSALIXDataColumn("ExportXMLAttributes", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c396df9b-c678-445a-9e87-06515892ac35"))
        MyBase.Columns.Add(Me.columnExportXMLAttributes)
        Me.columnExportXMLAttributes.ColumnType = CType(1, ColumnType)
        Me.columnExportXMLAttributes.DBIsRequired = True
        ' String with a 100-character limit.
        Me.columnExportXMLDocElementName = New FENSALIXDataColumn("ExportXMLDocElementName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("101905d8-c4cd-4cb6-9363-54702e84e1a1"))
        MyBase.Columns.Add(Me.columnExportXMLDocElementName)
        Me.columnExportXMLDocElementName.ColumnType = CType(1, ColumnType)
        Me.columnExportXMLDocElementName.DBIsRequired = False
        ' Up to 100 characters, the same limit as the row element name below.
        Me.columnExportXMLDocElementName.MaxLength = 100
        ' String with a 100-character limit.
        Me.columnExportXMLRowElementName = New FENSALIXDataColumn("ExportXMLRowElementName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c9458365-5cdf-4ee1-8d05-246b7e4b22eb"))
        MyBase.Columns.Add(Me.columnExportXMLRowElementName)
        Me.columnExportXMLRowElementName.ColumnType = CType(1, ColumnType)
        Me.columnExportXMLRowElementName.DBIsRequired = False
        Me.columnExportXMLRowElementName.MaxLength = 100
        ' Optional Integer colour.
        Me.columnGaugeFrameColour = New FENSALIXDataColumn("GaugeFrameColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("43c67ff6-6e9c-47e4-97b5-effec1f564ce"))
        MyBase.Columns.Add(Me.columnGaugeFrameColour)
        Me.columnGaugeFrameColour.ColumnType = CType(1, ColumnType)
        Me.columnGaugeFrameColour.DBIsRequired = False
        ' Optional Decimal.
        Me.columnGaugeMultiplyScaleLabelsBy = New FENSALIXDataColumn("GaugeMultiplyScaleLabelsBy", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("d6963ffc-1387-4ca5-9208-245d3e3676e8"))
        MyBase.Columns.Add(Me.columnGaugeMultiplyScaleLabelsBy)
        Me.columnGaugeMultiplyScaleLabelsBy.ColumnType = CType(1, ColumnType)
        Me.columnGaugeMultiplyScaleLabelsBy.DBIsRequired = False
        ' Required Boolean.
        Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat = New FENSALIXDataColumn("HideMatrixStatColumnLabelWhenOnlyOneStat", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ad2efbc6-f71c-4450-8385-16be9f342944"))
        MyBase.Columns.Add(Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat)
        Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat.ColumnType = CType(1, ColumnType)
        Me.columnHideMatrixStatColumnLabelWhenOnlyOneStat.DBIsRequired = True
        ' Required Boolean.
        Me.columnIncludesSubreport = New FENSALIXDataColumn("IncludesSubreport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("26262a08-e2d4-4550-bf15-36937e0cdd76"))
        MyBase.Columns.Add(Me.columnIncludesSubreport)
        Me.columnIncludesSubreport.ColumnType = CType(1, ColumnType)
        Me.columnIncludesSubreport.DBIsRequired = True
        ' Required Boolean.
        Me.columnIsAvailableFromCentralReports = New FENSALIXDataColumn("IsAvailableFromCentralReports", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("28c871c2-8991-4f41-9237-c6c238aa4ce2"))
        MyBase.Columns.Add(Me.columnIsAvailableFromCentralReports)
        Me.columnIsAvailableFromCentralReports.ColumnType = CType(1, ColumnType)
        Me.columnIsAvailableFromCentralReports.DBIsRequired = True
        ' Required Boolean.
        Me.columnIsAvailableFromDashBoards = New FENSALIXDataColumn("IsAvailableFromDashBoards", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("191b7aa6-f419-4c1d-9e31-6f7c8ae89a76"))
        MyBase.Columns.Add(Me.columnIsAvailableFromDashBoards)
        Me.columnIsAvailableFromDashBoards.ColumnType = CType(1, ColumnType)
        Me.columnIsAvailableFromDashBoards.DBIsRequired = True
        ' Required Boolean.
        Me.columnIsChart = New FENSALIXDataColumn("IsChart", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b9ecfa26-49e7-4994-a6d9-ac56f3c6c255"))
        MyBase.Columns.Add(Me.columnIsChart)
        Me.columnIsChart.ColumnType = CType(1, ColumnType)
        Me.columnIsChart.DBIsRequired = True
        Me.columnIsDocument = New FENSALIXDataColumn("IsDocument", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("42352ca8-fbb3-4459-9302-ce81b3fcb7a6"))
        MyBase.Columns.Add(Me.columnIsDocument)
        Me.columnIsDocument.ColumnType = CType(1, ColumnType)
        Me.columnIsDocument.DBIsRequired = True
        Me.columnIsEmail = New FENSALIXDataColumn("IsEmail", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("360a6428-3fb0-4126-8f77-d2ded62fee61"))
        MyBase.Columns.Add(Me.columnIsEmail)
        Me.columnIsEmail.ColumnType = CType(1, ColumnType)
        Me.columnIsEmail.DBIsRequired = True
        Me.columnIsEnvelope = New FENSALIXDataColumn("IsEnvelope", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6597b2dc-17bc-41c4-b070-432469feb6b1"))
        MyBase.Columns.Add(Me.columnIsEnvelope)
        Me.columnIsEnvelope.ColumnType = CType(1, ColumnType)
        Me.columnIsEnvelope.DBIsRequired = True
        Me.columnIsExport = New FENSALIXDataColumn("IsExport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("83b53a86-0467-464c-9f9b-5dbf94454107"))
        MyBase.Columns.Add(Me.columnIsExport)
        Me.columnIsExport.ColumnType = CType(1, ColumnType)
        Me.columnIsExport.DBIsRequired = True
        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("67080071-e7db-4801-8948-162fc8f3f3ed"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(1, ColumnType)
        Me.columnIsFixed.DBIsRequired = True
        Me.columnIsGrid = New FENSALIXDataColumn("IsGrid", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("7ea4db42-aa05-4038-9fe1-7755343ec949"))
        MyBase.Columns.Add(Me.columnIsGrid)
        Me.columnIsGrid.ColumnType = CType(1, ColumnType)
        Me.columnIsGrid.DBIsRequired = True
        ' Optional Boolean, unlike the other Is flags.
        Me.columnIsLinkedToApplicationScreens = New FENSALIXDataColumn("IsLinkedToApplicationScreens", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("bcbb8981-b76a-4ed8-981b-0a08240d975c"))
        MyBase.Columns.Add(Me.columnIsLinkedToApplicationScreens)
        Me.columnIsLinkedToApplicationScreens.ColumnType = CType(1, ColumnType)
        Me.columnIsLinkedToApplicationScreens.DBIsRequired = False
        ' Optional Boolean.
        Me.columnIsLinkedToDataSourceScreens = New FENSALIXDataColumn("IsLinkedToDataSourceScreens", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ea7914d8-bf2e-4f47-b043-ee11790c309c"))
        MyBase.Columns.Add(Me.columnIsLinkedToDataSourceScreens)
        Me.columnIsLinkedToDataSourceScreens.ColumnType = CType(1, ColumnType)
        Me.columnIsLinkedToDataSourceScreens.DBIsRequired = False
        Me.columnIsMessage = New FENSALIXDataColumn("IsMessage", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ba839dfa-2649-4db5-b07d-f3e1369e7917"))
        MyBase.Columns.Add(Me.columnIsMessage)
        Me.columnIsMessage.ColumnType = CType(1, ColumnType)
        Me.columnIsMessage.DBIsRequired = True
        Me.columnIsNotification = New FENSALIXDataColumn("IsNotification", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("0df0acbb-86cb-48a6-8969-e7666915ae24"))
        MyBase.Columns.Add(Me.columnIsNotification)
        Me.columnIsNotification.ColumnType = CType(1, ColumnType)
        Me.columnIsNotification.DBIsRequired = True
        Me.columnIsPaper = New FENSALIXDataColumn("IsPaper", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("cf67d6e2-40d3-41ab-b338-6ce56407e9f7"))
        MyBase.Columns.Add(Me.columnIsPaper)
        Me.columnIsPaper.ColumnType = CType(1, ColumnType)
        Me.columnIsPaper.DBIsRequired = True
        Me.columnIsReport = New FENSALIXDataColumn("IsReport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("cf59a3bf-47f5-43d2-9b9b-de8793abb5ac"))
        MyBase.Columns.Add(Me.columnIsReport)
        Me.columnIsReport.ColumnType = CType(1, ColumnType)
        Me.columnIsReport.DBIsRequired = True
        Me.columnIsSampleReport = New FENSALIXDataColumn("IsSampleReport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("8ad60fdb-b414-45ff-9661-262d6015485c"))
        MyBase.Columns.Add(Me.columnIsSampleReport)
        Me.columnIsSampleReport.ColumnType = CType(1, ColumnType)
        Me.columnIsSampleReport.DBIsRequired = True
        Me.columnIsSMS = New FENSALIXDataColumn("IsSMS", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("adee05b0-883c-4f8c-92c1-9aa8167c73c8"))
        MyBase.Columns.Add(Me.columnIsSMS)
        Me.columnIsSMS.ColumnType = CType(1, ColumnType)
        Me.columnIsSMS.DBIsRequired = True
        Me.columnIsTeams = New FENSALIXDataColumn("IsTeams", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c9f672f9-7e55-4ce0-8810-ce16148c2e23"))
        MyBase.Columns.Add(Me.columnIsTeams)
        Me.columnIsTeams.ColumnType = CType(1, ColumnType)
        Me.columnIsTeams.DBIsRequired = True
        ' Optional Integer.
        Me.columnLabelFieldHeight = New FENSALIXDataColumn("LabelFieldHeight", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("3cf166dd-03f5-49cd-ae5f-7f195a81dd35"))
        MyBase.Columns.Add(Me.columnLabelFieldHeight)
        Me.columnLabelFieldHeight.ColumnType = CType(1, ColumnType)
        Me.columnLabelFieldHeight.DBIsRequired = False
        ' String with a 50-character limit.
        Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("af9d6299-a75f-41fc-8863-bb503108e1b0"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedBy.DBIsRequired = False
        Me.columnLastModifiedBy.MaxLength = 50
        ' Optional Date.
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("0667bea8-b42c-4d18-843f-63502ed6fc65"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = False
        ' Date with ColumnType 2.
        Me.columnLastSnapshotTime = New FENSALIXDataColumn("LastSnapshotTime", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("bbc63101-04aa-4731-b005-d6995d178d4a"))
        MyBase.Columns.Add(Me.columnLastSnapshotTime)
        ' ColumnType 2, while CreatedDate and LastModifiedDate use 1. InitVars must restate
        ' the same value.
        Me.columnLastSnapshotTime.ColumnType = CType(2, ColumnType)
        Me.columnLastSnapshotTime.DBIsRequired = False
        ' String with a 128-character limit.
        Me.columnLinkedReportDatabase = New FENSALIXDataColumn("LinkedReportDatabase", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("64965a72-4e38-4b40-966f-55cb8a73e7dc"))
        MyBase.Columns.Add(Me.columnLinkedReportDatabase)
        Me.columnLinkedReportDatabase.ColumnType = CType(1, ColumnType)
        Me.columnLinkedReportDatabase.DBIsRequired = False
        ' Up to 128 characters.
        Me.columnLinkedReportDatabase.MaxLength = 128
        ' Optional Guid.
        Me.columnLinkedReportID = New FENSALIXDataColumn("LinkedReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("fcec688c-ea40-4cb8-9aa6-8c14e6fc2ff5"))
        MyBase.Columns.Add(Me.columnLinkedReportID)
        Me.columnLinkedReportID.ColumnType = CType(1, ColumnType)
        Me.columnLinkedReportID.DBIsRequired = False
        ' Optional Byte.
        Me.columnMatrixOrientationID = New FENSALIXDataColumn("MatrixOrientationID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("2f8feb65-1f25-43cb-8942-00f7101e501d"))
        MyBase.Columns.Add(Me.columnMatrixOrientationID)
        Me.columnMatrixOrientationID.ColumnType = CType(1, ColumnType)
        Me.columnMatrixOrientationID.DBIsRequired = False
        ' Optional Integer.
        Me.columnMaxRowLimitForChart = New FENSALIXDataColumn("MaxRowLimitForChart", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("427f0769-1dd3-4b50-af57-3e77bf76ec14"))
        MyBase.Columns.Add(Me.columnMaxRowLimitForChart)
        Me.columnMaxRowLimitForChart.ColumnType = CType(1, ColumnType)
        Me.columnMaxRowLimitForChart.DBIsRequired = False
        ' Optional Integer.
        Me.columnMaxRowLimitForReport = New FENSALIXDataColumn("MaxRowLimitForReport", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("945d19f7-cd3c-4eaa-ba32-cd45979e7921"))
        MyBase.Columns.Add(Me.columnMaxRowLimitForReport)
        Me.columnMaxRowLimitForReport.ColumnType = CType(1, ColumnType)
        Me.columnMaxRowLimitForReport.DBIsRequired = False
        ' Optional Byte.
        Me.columnMessageRecordingOptionID = New FENSALIXDataColumn("MessageRecordingOptionID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("2ba34910-4295-4b53-9012-1419816d8177"))
        MyBase.Columns.Add(Me.columnMessageRecordingOptionID)
        Me.columnMessageRecordingOptionID.ColumnType = CType(1, ColumnType)
        Me.columnMessageRecordingOptionID.DBIsRequired = False
        ' Optional Byte.
        Me.columnPaperDataRegionTypeID = New FENSALIXDataColumn("PaperDataRegionTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("cc4b36fa-cabd-4dac-a27e-3758c011ca61"))
        MyBase.Columns.Add(Me.columnPaperDataRegionTypeID)
        Me.columnPaperDataRegionTypeID.ColumnType = CType(1, ColumnType)
        Me.columnPaperDataRegionTypeID.DBIsRequired = False
        ' Required Boolean.
        Me.columnPaperHasGrandTotals = New FENSALIXDataColumn("PaperHasGrandTotals", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a1cbdf79-3f90-4fbb-916e-347c4fbd35f1"))
        MyBase.Columns.Add(Me.columnPaperHasGrandTotals)
        Me.columnPaperHasGrandTotals.ColumnType = CType(1, ColumnType)
        Me.columnPaperHasGrandTotals.DBIsRequired = True
        ' Required Boolean.
        Me.columnPaperHasHeading = New FENSALIXDataColumn("PaperHasHeading", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("29605854-8523-477d-a33b-59d7f46f9036"))
        MyBase.Columns.Add(Me.columnPaperHasHeading)
        Me.columnPaperHasHeading.ColumnType = CType(1, ColumnType)
        Me.columnPaperHasHeading.DBIsRequired = True
        ' Optional Decimal.
        Me.columnPaperHeadingSpace = New FENSALIXDataColumn("PaperHeadingSpace", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("9d88aea3-6969-4700-bc9f-0919c92e81d4"))
        MyBase.Columns.Add(Me.columnPaperHeadingSpace)
        Me.columnPaperHeadingSpace.ColumnType = CType(1, ColumnType)
        Me.columnPaperHeadingSpace.DBIsRequired = False
        ' Optional Decimal.
        Me.columnPaperIndent = New FENSALIXDataColumn("PaperIndent", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("4a7c7652-6707-48bb-8052-27393e4232f2"))
        MyBase.Columns.Add(Me.columnPaperIndent)
        Me.columnPaperIndent.ColumnType = CType(1, ColumnType)
        Me.columnPaperIndent.DBIsRequired = False
        ' Optional text with no limit.
        Me.columnPaperLastPageNotes = New FENSALIXDataColumn("PaperLastPageNotes", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("94d44496-21cf-4fbd-84a3-8efda63f6e96"))
        MyBase.Columns.Add(Me.columnPaperLastPageNotes)
        Me.columnPaperLastPageNotes.ColumnType = CType(1, ColumnType)
        Me.columnPaperLastPageNotes.DBIsRequired = False
        ' Optional text with no limit.
        Me.columnPaperLayoutCustom = New FENSALIXDataColumn("PaperLayoutCustom", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d7428bbd-881f-48f1-aa78-05ad6584e563"))
        MyBase.Columns.Add(Me.columnPaperLayoutCustom)
        Me.columnPaperLayoutCustom.ColumnType = CType(1, ColumnType)
        Me.columnPaperLayoutCustom.DBIsRequired = False
        ' Optional Byte.
        Me.columnPaperLayoutOptionID = New FENSALIXDataColumn("PaperLayoutOptionID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("caa5ce76-85e9-4239-b077-2e861d4c25e0"))
        MyBase.Columns.Add(Me.columnPaperLayoutOptionID)
        Me.columnPaperLayoutOptionID.ColumnType = CType(1, ColumnType)
        Me.columnPaperLayoutOptionID.DBIsRequired = False
        ' Required Boolean.
        Me.columnPaperRepeatLabelsOnAllHeadings = New FENSALIXDataColumn("PaperRepeatLabelsOnAllHeadings", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("18dc9fef-3f4b-47e0-9d8d-50231de8c997"))
        MyBase.Columns.Add(Me.columnPaperRepeatLabelsOnAllHeadings)
        Me.columnPaperRepeatLabelsOnAllHeadings.ColumnType = CType(1, ColumnType)
        Me.columnPaperRepeatLabelsOnAllHeadings.DBIsRequired = True
        ' String with a 50-character limit.
        Me.columnPaperReportTemplateName = New FENSALIXDataColumn("PaperReportTemplateName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e365147a-a837-4246-8b2f-f9028a60501a"))
        MyBase.Columns.Add(Me.columnPaperReportTemplateName)
        Me.columnPaperReportTemplateName.ColumnType = CType(1, ColumnType)
        Me.columnPaperReportTemplateName.DBIsRequired = False
        ' Up to 50 characters.
        Me.columnPaperReportTemplateName.MaxLength = 50
        ' Required Boolean.
        Me.columnPaperShowLines = New FENSALIXDataColumn("PaperShowLines", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c0e7c3e0-b0ec-495e-a1ac-2b2c5f461f5e"))
        MyBase.Columns.Add(Me.columnPaperShowLines)
        Me.columnPaperShowLines.ColumnType = CType(1, ColumnType)
        Me.columnPaperShowLines.DBIsRequired = True
        ' Typed Integer, not Boolean, unlike the Paper flags around it. Values other than 0
        ' and 1 fit, so readers must not cast it straight to Boolean. The same holds for
        ' PaperStartNewPageOnHeading.
        Me.columnPaperShowTotalsOnHeading = New FENSALIXDataColumn("PaperShowTotalsOnHeading", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("30364e9a-aba6-4541-a3c9-e4a9c9e2a08e"))
        MyBase.Columns.Add(Me.columnPaperShowTotalsOnHeading)
        Me.columnPaperShowTotalsOnHeading.ColumnType = CType(1, ColumnType)
        Me.columnPaperShowTotalsOnHeading.DBIsRequired = False
        ' Optional Integer, not Boolean.
        Me.columnPaperStartNewPageOnHeading = New FENSALIXDataColumn("PaperStartNewPageOnHeading", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("4c866c9b-4257-40ee-a01d-b2059a3c72e4"))
        MyBase.Columns.Add(Me.columnPaperStartNewPageOnHeading)
        Me.columnPaperStartNewPageOnHeading.ColumnType = CType(1, ColumnType)
        Me.columnPaperStartNewPageOnHeading.DBIsRequired = False
        ' Optional Guid.
        Me.columnPersonDataSourceID = New FENSALIXDataColumn("PersonDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1d61b048-9402-477b-81af-6e4e4cdb0799"))
        MyBase.Columns.Add(Me.columnPersonDataSourceID)
        Me.columnPersonDataSourceID.ColumnType = CType(1, ColumnType)
        Me.columnPersonDataSourceID.DBIsRequired = False
        ' Optional Guid.
        Me.columnPersonDataSourceLinkID = New FENSALIXDataColumn("PersonDataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c6579d1b-de97-47f9-9412-73040d600344"))
        MyBase.Columns.Add(Me.columnPersonDataSourceLinkID)
        Me.columnPersonDataSourceLinkID.ColumnType = CType(1, ColumnType)
        Me.columnPersonDataSourceLinkID.DBIsRequired = False
        ' Typed Object, so any value is accepted and no conversion or length check applies. It
        ' carries ColumnType 5.
        Me.columnPrintableItem = New FENSALIXDataColumn("PrintableItem", GetType(Object), Nothing, System.Data.MappingType.Element, New System.Guid("77d10a40-2740-4644-ba3f-68c0decde18f"))
        MyBase.Columns.Add(Me.columnPrintableItem)
        Me.columnPrintableItem.ColumnType = CType(5, ColumnType)
        Me.columnPrintableItem.DBIsRequired = False
        ' Required Boolean.
        Me.columnRDLUpdateDataSetsAndDataSources = New FENSALIXDataColumn("RDLUpdateDataSetsAndDataSources", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6bb215ba-11ad-4e06-bdee-aa6e5bece15c"))
        MyBase.Columns.Add(Me.columnRDLUpdateDataSetsAndDataSources)
        Me.columnRDLUpdateDataSetsAndDataSources.ColumnType = CType(1, ColumnType)
        Me.columnRDLUpdateDataSetsAndDataSources.DBIsRequired = True
        ' Optional Guid.
        Me.columnReportDataViewID = New FENSALIXDataColumn("ReportDataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c06e4ca5-09fa-44ca-aa4c-bc6069a71b07"))
        MyBase.Columns.Add(Me.columnReportDataViewID)
        Me.columnReportDataViewID.ColumnType = CType(1, ColumnType)
        Me.columnReportDataViewID.DBIsRequired = False
        ' The primary key column.
        Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d6f8a552-1f14-4749-82cd-8baf1b485a48"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = CType(1, ColumnType)
        Me.columnReportID.DBIsRequired = True
        ' This is the only AllowDBNull setting in this table. A row whose ReportID is DBNull
        ' is rejected when it is set or added. Other columns marked DBIsRequired True get no
        ' AllowDBNull setting here.
        Me.columnReportID.AllowDBNull = false
        ' Optional Guid.
        Me.columnReportIDToReplace = New FENSALIXDataColumn("ReportIDToReplace", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e2daf387-4508-48f6-ad09-80abe08b95f7"))
        MyBase.Columns.Add(Me.columnReportIDToReplace)
        Me.columnReportIDToReplace.ColumnType = CType(1, ColumnType)
        Me.columnReportIDToReplace.DBIsRequired = False
        ' Required string with a 100-character limit.
        Me.columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("25ab3904-e409-45f6-a379-2b6dcc01bd0b"))
        MyBase.Columns.Add(Me.columnReportName)
        Me.columnReportName.ColumnType = CType(1, ColumnType)
        Me.columnReportName.DBIsRequired = True
        ' Up to 100 characters, and DBIsRequired True.
        Me.columnReportName.MaxLength = 100
        ' Integer with DBIsRequired True. Its getter returns the field directly.
        Me.columnReportSourceID = New FENSALIXDataColumn("ReportSourceID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("063583ca-9cb7-4d01-914f-df169e6d7234"))
        MyBase.Columns.Add(Me.columnReportSourceID)
        Me.columnReportSourceID.ColumnType = CType(1, ColumnType)
        Me.columnReportSourceID.DBIsRequired = True
        ' String with an 8000-character limit.
        Me.columnReportSourceURL = New FENSALIXDataColumn("ReportSourceURL", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("4c08d791-1de9-4fb7-9417-9ceb0bb4d25a"))
        MyBase.Columns.Add(Me.columnReportSourceURL)
        Me.columnReportSourceURL.ColumnType = CType(1, ColumnType)
        Me.columnReportSourceURL.DBIsRequired = False
        ' Up to 8000 characters, the largest limit in this table.
        Me.columnReportSourceURL.MaxLength = 8000
        ' String with a 255-character limit.
        Me.columnReportTitleOverride = New FENSALIXDataColumn("ReportTitleOverride", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("44edbd4e-6a25-46f0-a400-68a19f8ba902"))
        MyBase.Columns.Add(Me.columnReportTitleOverride)
        Me.columnReportTitleOverride.ColumnType = CType(1, ColumnType)
        Me.columnReportTitleOverride.DBIsRequired = False
        Me.columnReportTitleOverride.MaxLength = 255
        ' Optional Byte.
        Me.columnReportTypeID = New FENSALIXDataColumn("ReportTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("b12520de-3e17-4c09-bb87-42d3f4a03b29"))
        MyBase.Columns.Add(Me.columnReportTypeID)
        Me.columnReportTypeID.ColumnType = CType(1, ColumnType)
        Me.columnReportTypeID.DBIsRequired = False
        ' Optional Decimal.
        Me.columnScaleRangeMaximumValue = New FENSALIXDataColumn("ScaleRangeMaximumValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("758a88ca-b11d-4d33-9788-4bfce3737b2a"))
        MyBase.Columns.Add(Me.columnScaleRangeMaximumValue)
        Me.columnScaleRangeMaximumValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRangeMaximumValue.DBIsRequired = False
        ' Optional Decimal.
        Me.columnScaleRangeMinimumValue = New FENSALIXDataColumn("ScaleRangeMinimumValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("9b79664e-389a-4532-a3c2-726f2ec0bd65"))
        MyBase.Columns.Add(Me.columnScaleRangeMinimumValue)
        Me.columnScaleRangeMinimumValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRangeMinimumValue.DBIsRequired = False
        ' String with a 1000-character limit.
        Me.columnScreenContext = New FENSALIXDataColumn("ScreenContext", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("7fe4317f-6655-41de-bd01-5ea7c6f1c5b0"))
        MyBase.Columns.Add(Me.columnScreenContext)
        Me.columnScreenContext.ColumnType = CType(1, ColumnType)
        Me.columnScreenContext.DBIsRequired = False
        ' Up to 1000 characters.
        Me.columnScreenContext.MaxLength = 1000
        ' Optional Byte.
        Me.columnSMSPriorityOrder = New FENSALIXDataColumn("SMSPriorityOrder", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("a790cc95-bb71-4839-976c-25c7eaad1bf4"))
        MyBase.Columns.Add(Me.columnSMSPriorityOrder)
        Me.columnSMSPriorityOrder.ColumnType = CType(1, ColumnType)
        Me.columnSMSPriorityOrder.DBIsRequired = False
        ' String with a 256-character limit.
        Me.columnSMSRecipientText = New FENSALIXDataColumn("SMSRecipientText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5821739a-91de-45af-aef4-1fa8922ff0fe"))
        MyBase.Columns.Add(Me.columnSMSRecipientText)
        Me.columnSMSRecipientText.ColumnType = CType(1, ColumnType)
        Me.columnSMSRecipientText.DBIsRequired = False
        ' Up to 256 characters.
        Me.columnSMSRecipientText.MaxLength = 256
        ' Optional text with no limit.
        Me.columnSMSText = New FENSALIXDataColumn("SMSText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("02154daa-a743-4999-a814-b2dc0fa64e7f"))
        MyBase.Columns.Add(Me.columnSMSText)
        Me.columnSMSText.ColumnType = CType(1, ColumnType)
        Me.columnSMSText.DBIsRequired = False
        ' String with a 255-character limit.
        Me.columnSQLReportPath = New FENSALIXDataColumn("SQLReportPath", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0013cb69-d697-4dcc-a6ff-a918edcc3cd5"))
        MyBase.Columns.Add(Me.columnSQLReportPath)
        Me.columnSQLReportPath.ColumnType = CType(1, ColumnType)
        Me.columnSQLReportPath.DBIsRequired = False
        ' Up to 255 characters, the same limit as SQLReportServer.
        Me.columnSQLReportPath.MaxLength = 255
        ' String with a 255-character limit.
        Me.columnSQLReportServer = New FENSALIXDataColumn("SQLReportServer", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9359f704-739c-4b13-b80b-059e617e3e65"))
        MyBase.Columns.Add(Me.columnSQLReportServer)
        Me.columnSQLReportServer.ColumnType = CType(1, ColumnType)
        Me.columnSQLReportServer.DBIsRequired = False
        Me.columnSQLReportServer.MaxLength = 255
        ' Optional Byte.
        Me.columnTitleAlignID = New FENSALIXDataColumn("TitleAlignID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("690991e6-8ae8-4033-a949-ebc10ded0341"))
        MyBase.Columns.Add(Me.columnTitleAlignID)
        Me.columnTitleAlignID.ColumnType = CType(1, ColumnType)
        Me.columnTitleAlignID.DBIsRequired = False
        ' Optional Integer colour.
        Me.columnTitleBackColour = New FENSALIXDataColumn("TitleBackColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("6b0bb60c-6489-4779-98c4-e1d3120519aa"))
        MyBase.Columns.Add(Me.columnTitleBackColour)
        Me.columnTitleBackColour.ColumnType = CType(1, ColumnType)
        Me.columnTitleBackColour.DBIsRequired = False
        ' Optional Byte.
        Me.columnTitleCaseID = New FENSALIXDataColumn("TitleCaseID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("c85d947a-eb55-4ec2-a6c4-e0460db0717a"))
        MyBase.Columns.Add(Me.columnTitleCaseID)
        Me.columnTitleCaseID.ColumnType = CType(1, ColumnType)
        Me.columnTitleCaseID.DBIsRequired = False
        ' Optional Integer colour.
        Me.columnTitleFontColour = New FENSALIXDataColumn("TitleFontColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("70070074-761b-465c-ad87-d0acfff2df7a"))
        MyBase.Columns.Add(Me.columnTitleFontColour)
        Me.columnTitleFontColour.ColumnType = CType(1, ColumnType)
        Me.columnTitleFontColour.DBIsRequired = False
        ' String with a 32-character limit.
        Me.columnTitleFontName = New FENSALIXDataColumn("TitleFontName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("226a456c-865d-40c2-aeaa-a361fec89cd4"))
        MyBase.Columns.Add(Me.columnTitleFontName)
        Me.columnTitleFontName.ColumnType = CType(1, ColumnType)
        Me.columnTitleFontName.DBIsRequired = False
        ' Up to 32 characters.
        Me.columnTitleFontName.MaxLength = 32
        ' Short, so only -32768 to 32767 can be stored. A value of 40000 fails conversion.
        Me.columnTitleFontSize = New FENSALIXDataColumn("TitleFontSize", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("91eb2bf5-fe08-4a4b-8cb9-e6ad351bc567"))
        MyBase.Columns.Add(Me.columnTitleFontSize)
        Me.columnTitleFontSize.ColumnType = CType(1, ColumnType)
        Me.columnTitleFontSize.DBIsRequired = False
        ' Required Boolean.
        Me.columnTitleIsBold = New FENSALIXDataColumn("TitleIsBold", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("40d43dbd-f7ee-4185-90b2-3d27822b513b"))
        MyBase.Columns.Add(Me.columnTitleIsBold)
        Me.columnTitleIsBold.ColumnType = CType(1, ColumnType)
        Me.columnTitleIsBold.DBIsRequired = True
        ' Required Boolean.
        Me.columnTitleIsItalic = New FENSALIXDataColumn("TitleIsItalic", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("531f9d2b-b211-406a-8181-e0a3c4ad780d"))
        MyBase.Columns.Add(Me.columnTitleIsItalic)
        Me.columnTitleIsItalic.ColumnType = CType(1, ColumnType)
        Me.columnTitleIsItalic.DBIsRequired = True
        ' Required Boolean.
        Me.columnTitleIsUnderline = New FENSALIXDataColumn("TitleIsUnderline", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6921d317-4194-410a-8236-038d7f50678e"))
        MyBase.Columns.Add(Me.columnTitleIsUnderline)
        Me.columnTitleIsUnderline.ColumnType = CType(1, ColumnType)
        Me.columnTitleIsUnderline.DBIsRequired = True
        ' Optional text with no limit.
        Me.columnTooltip = New FENSALIXDataColumn("Tooltip", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e194f712-4226-4a78-b099-4bcba3c2507c"))
        MyBase.Columns.Add(Me.columnTooltip)
        Me.columnTooltip.ColumnType = CType(1, ColumnType)
        Me.columnTooltip.DBIsRequired = False
        ' Required Boolean.
        Me.columnUseCollapsibleHeadingsByDefault = New FENSALIXDataColumn("UseCollapsibleHeadingsByDefault", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b7e22be3-01e4-4972-bc67-9c51a5130bee"))
        MyBase.Columns.Add(Me.columnUseCollapsibleHeadingsByDefault)
        Me.columnUseCollapsibleHeadingsByDefault.ColumnType = CType(1, ColumnType)
        Me.columnUseCollapsibleHeadingsByDefault.DBIsRequired = True
        ' Required Boolean.
        Me.columnUseDocumentDiary = New FENSALIXDataColumn("UseDocumentDiary", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b6fca1c1-aa38-4a8c-9e56-53f7f6885607"))
        MyBase.Columns.Add(Me.columnUseDocumentDiary)
        Me.columnUseDocumentDiary.ColumnType = CType(1, ColumnType)
        Me.columnUseDocumentDiary.DBIsRequired = True
        ' Required Boolean.
        Me.columnUseGlobalSignature = New FENSALIXDataColumn("UseGlobalSignature", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("5549d5cb-5d4c-471b-83de-ffe4371a7ab5"))
        MyBase.Columns.Add(Me.columnUseGlobalSignature)
        Me.columnUseGlobalSignature.ColumnType = CType(1, ColumnType)
        Me.columnUseGlobalSignature.DBIsRequired = True
        ' Required Boolean.
        Me.columnUseOfflineData = New FENSALIXDataColumn("UseOfflineData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d2ef3d72-5ac0-4aa7-953e-bbb34c31b3f1"))
        MyBase.Columns.Add(Me.columnUseOfflineData)
        Me.columnUseOfflineData.ColumnType = CType(1, ColumnType)
        Me.columnUseOfflineData.DBIsRequired = True
        ' Required Boolean.
        Me.columnUseOnlineData = New FENSALIXDataColumn("UseOnlineData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("af4aafad-99f1-4eb1-adf8-7bb24b580319"))
        MyBase.Columns.Add(Me.columnUseOnlineData)
        Me.columnUseOnlineData.ColumnType = CType(1, ColumnType)
        Me.columnUseOnlineData.DBIsRequired = True
        ' The last column created.
        Me.columnUseUserSignatureByDefault = New FENSALIXDataColumn("UseUserSignatureByDefault", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("1878d0c7-141c-44f5-8f00-ad86ef54dcfd"))
        MyBase.Columns.Add(Me.columnUseUserSignatureByDefault)
        Me.columnUseUserSignatureByDefault.ColumnType = CType(1, ColumnType)
        Me.columnUseUserSignatureByDefault.DBIsRequired = True
        ' This must come after ReportID is in Columns, because the constraint names that
        ' column. The final True makes it the primary key. ReportID values must then be
        ' unique, and adding a second row with an equal ReportID raises an exception instead
        ' of replacing the first. FindByReportID depends on this key existing.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report", New System.Data.DataColumn() {Me.columnReportID}, true))
        ' This runs last so that all fields are already set. At this point the first column
        ' was just added to this table, so InitVars leaves every field as assigned above.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Every row this table creates is a FENSALIX_ReportRow. The cast in FindByReportID and any
    ''' typed row access rely on that.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' Builds each new row as a FENSALIX_ReportRow.
        Return New FENSALIX_ReportRow(builder)
    End Function
    
    ''' <summary>
    ''' Looks up a row through the primary key set in InitClass. It returns Nothing when no row
    ''' has this ReportID, so callers must test for Nothing before using the row.
    ''' </summary>
    Public Function FindByReportID(ReportID As System.Guid) As FENSALIX_ReportRow
        ' The key has exactly one column, so the array holds exactly one value. Passing more
        ' or fewer values raises an exception. The cast holds because every row is built by
        ' NewRowFromBuilder.
        Return CType(Me.Rows.Find(New Object() {ReportID}),FENSALIX_ReportRow)
    End Function
    
    ''' <summary>
    ''' Fixed link identifier. Each call returns an equal value, and every link identifier in
    ''' this class is distinct from the others.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedSubReportToFENSALIX_Report() As System.Guid
        Get
            ' The link identifier for the allocated sub-report table.
            Return New System.Guid("0151f42b-5f5c-44c0-9369-9da085c6baac")
        End Get
    End Property
    
    ''' <summary>
    ''' Shared, so it can be read without a table instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("01dc47ed-fc8f-4c18-abbf-a9b23f8dbc75")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the note table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("182c91b3-c6e9-442a-a888-ea6616542acc")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the SMS table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_SMSToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("2c06e06b-c961-4682-9652-b22cac950e6f")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the envelope table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("31ab3792-dc7b-4abb-a166-e89b886e21da")
        End Get
    End Property
    
    ''' <summary>
    ''' A second link between the allocated sub-report table and this one. The SubReportID
    ''' suffix and a different identifier set it apart from the link above.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedSubReport_SubReportIDToFENSALIX_Report() As System.Guid
        Get
            ' The second link identifier for the allocated sub-report table.
            Return New System.Guid("4b1dbe56-015b-4c4b-bb8a-ad28045793a2")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the vReportsWithDataSourceLinks table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_vReportsWithDataSourceLinksToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("5551565f-1c81-48d6-a19a-a0d7dc5377ef")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the dashboard user reports.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_Dashboard_GetUserReports() As System.Guid
        Get
            Return New System.Guid("56679ff7-bc0f-4532-a452-25b15fe271a2")
        End Get
    End Property
    
    ''' <summary>
    ''' Its name pairs it with the DataSourceDataViewID column. ReportDataViewID has its own
    ''' link further down with a different identifier.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_DataView_DataSourceDataViewID() As System.Guid
        Get
            ' The link identifier for the DataSourceDataViewID column.
            Return New System.Guid("66f00a39-0097-4858-a13b-486def603aea")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the message attachment table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_MessageAttachmentToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("6923d601-9347-496c-95b0-17bf10e9379a")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the report usage table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_UsageToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("939a0754-1924-4841-ad26-a575c58ee20a")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the envelope recipient table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_EnvelopeRecipientToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("9a1ddf0b-8e40-4b89-a9fd-9895ec840c2a")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the data source table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_DataSource() As System.Guid
        Get
            Return New System.Guid("a7f1b295-a89e-46fd-8bcb-eb018c078ebf")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the document table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DocumentToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("af53ad18-674c-4a1f-825e-6cc3f2864083")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the allocated link table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedLinkToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("b1ed7add-878f-4661-bb9b-120241fc0025")
        End Get
    End Property
    
    ''' <summary>
    ''' Its name pairs it with the ReportDataViewID column, distinct from the
    ''' DataSourceDataViewID link above.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_DataView_ReportDataViewID() As System.Guid
        Get
            ' The link identifier for the ReportDataViewID column.
            Return New System.Guid("d16d3ca2-5ddc-4f29-ae00-1d74a158a51e")
        End Get
    End Property
    
    ''' <summary>
    ''' The link identifier for the list item table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Report() As System.Guid
        Get
            Return New System.Guid("d8bb7b26-6164-4322-9b4c-7a0f5b21ad46")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_Report_ColumnToFENSALIX_Report() As System.Guid
        Get
            ' The link identifier for the report column table.
            Return New System.Guid("ed4f1d8a-4434-47b4-b91c-48cd7c0c393d")
        End Get
    End Property
    
End Class
