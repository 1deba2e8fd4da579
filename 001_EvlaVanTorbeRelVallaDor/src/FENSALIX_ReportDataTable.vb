Partial Public Class FENSALIX_ReportDataTable
    Inherits baseFENSALIX_ReportDataTable

    ''' <summary>
    ''' Shared, so a change applies to every report table that adds rows afterwards in the
    ''' process.
    ''' </summary>
    Private Shared _DefaultNewReportsAsLinkedReport As Boolean = False 'should new reports created in the builder be by default linked reports
    ''' <summary>
    ''' Shared across the whole process, like the flag above.
    ''' </summary>
    Private Shared _ReportRepalcementPostfix As String = " (Replacement)" 'we add this on programatically to the end of reports which are to be a replacement

    ''' <summary>
    ''' deprecated - use FENSALIXObjectFactory.CreateDataTable
    ''' </summary>
    ''' <remarks></remarks>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' call the prior overload of new to be marked as obsolete so when we can switch to the obsolete version
    ''' without effecting the FENSALIXObjectFactory
    ''' </summary>
    ''' <param name="ThisOverloadIgnoresObsoleteWarning"></param>
    ''' <remarks></remarks>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' The Boolean is never read. It only gives this constructor a different signature from
        ' the obsolete one.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This is called after build select command text is run.  you could use this to change what is returned - such as in the reports table just before loading the report
    ''' This is now only used where we just want to have a hook in - the client reports adapter instead overrides BuildSelectCommandText
    ''' there can be an issue if you just update the text here as the row filtering need to be done by the DataView - in the client this is when you load in StartEditFor..
    ''' and in the server it is when you select the final report - just before loading it until then we only select the top level reports
    ''' </summary>
    ''' <param name="CommandText"></param>
    ''' <remarks></remarks>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    '''  This event is raised the first time a row is added to the table
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks>Set any default values here</remarks>
    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_ReportRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        Row.ReportName = "New Report"     'by default a report has a default name, the default title is just this

        ' Each new row gets a fresh Guid, so two rows added together never share an ID.
        Row.ReportID = System.Guid.NewGuid
        Row.IsDocument = False
        Row.IsExport = False
        Row.IsChart = False
        Row.IsGrid = False
        Row.IsPaper = True 'default to a paper report
        Row.IsSMS = False
        Row.IsEmail = False
        Row.IsEnvelope = False
        Row.IsTeams = False
        Row.IsNotification = False
        Row.UseDocumentDiary = False
        Row.ReportDataToUse = ReportDataToUse.Online
        Row.ExportUseQuotes = True
        Row.ExportIncludeHeader = True
        Row.CanChangeColumns = True
        Row.CreatedBy = Me.GetCurrentUserName
        Row.CreatedDate = FENSALIXDateTimeLibrary.Now
        Row.ExportUseQuotes = True
        Row.ExportXMLAttributes = False
        Row.ExportColumnDelimiter = ""

        Row.PaperShowTotalsOnHeading = 0
        Row.PaperHasHeading = False
        Row.PaperRepeatLabelsOnAllHeadings = True
        Row.IsAvailableFromCentralReports = True
        Row.PaperIndent = CDec(0.5)
        Row.PaperHeadingSpace = 0
        Row.PaperShowLines = True
        Row.PaperHasGrandTotals = False
        Row.LabelFieldHeight = 1
        Row.ChartShowAxisLabels = True
        Row.ChartShowAxisLines = True
        Row.ChartShowLegend = True
        Row.ChartShowLegendDashBoard = False
        Row.Chart3DOptions = Chart3DOptions.None
        Row.ChartShowBorders = False
        Row.ChartHeight = 10
        Row.MatrixOrientationID = MatrixOrientation.HorizontalStats
        Row.HideMatrixStatColumnLabelWhenOnlyOneStat = False
        Row.IsMessage = False
        Row.IsReport = True
        Row.CanModifyMessageData = False
        Row.CanModifyMessageTemplate = False
        Row.CanModifyProcessedMessages = False 'disabled by default for all
        Row.IsLinkedToDataSourceScreens = True 'linked by default
        Row.IsAvailableFromDashBoards = False 'not available from dashboards by default
        Row.ChartPaletteID = ChartPalette.DefaultPalette
        ' Follows the library-wide Word flag, which EnsureDocumentTextIsLoaded checks again
        ' before optimising text.
        Row.DocumentEditExternally = FENSALIXDocumentLibrary.ShouldOptimiseForMSWord
        Row.EmailFromAddress = Nothing
        Row.EmailFormatID = TextFormat.HTML
        Row.DocumentTypeID = TextFormat.HTML
        Row.CcMessageToUser = False
        Row.DefaultDataSourceTypeToUse = 2
        ' Only the standard branch sets ReportTypeID. A linked report keeps whatever
        ' ReportTypeID the row already had.
        If DefaultNewReportsAsLinkedReport Then
            Row.ReportSourceID = ReportSource.Linked
        Else
            Row.ReportSourceID = ReportSource.Standard
            Row.ReportTypeID = ReportType.Standard
        End If
        Row.PrintableItem = ""
        Row.IncludesSubreport = False
        Row.UseGlobalSignature = True
        Row.UseUserSignatureByDefault = True
        Row.IsFixed = False
        Row.TitleIsBold = False
        Row.TitleIsItalic = False
        Row.TitleIsUnderline = False
        Row.Tooltip = ""
        Row.ByDefaultSendEmailToUserOnError = False
        Row.IsSampleReport = False
        Row.CanAccessAdvancedEmailOptions = False
        Row.UseCollapsibleHeadingsByDefault = False

        Row.DataSourceCaptionOverride = Nothing
        Row.RDLUpdateDataSetsAndDataSources = True
    End Sub

    ''' <summary>
    ''' See below function for details
    ''' </summary>
    ''' <remarks>Set initial value before assigning it to var</remarks>
    Public Shared Property DefaultNewReportsAsLinkedReport As Boolean
        Get
            Return _DefaultNewReportsAsLinkedReport
        End Get
        Set(value As Boolean)
            _DefaultNewReportsAsLinkedReport = value
        End Set
    End Property


    ''' <summary>
    ''' See below function for details
    ''' </summary>
    ''' <remarks>Set initial value before assigning it to var</remarks>
    Public Shared Property ReportRepalcementPostfix As String
        Get
            Return _ReportRepalcementPostfix
        End Get
        Set(value As String)
            _ReportRepalcementPostfix = value
        End Set
    End Property

    ''' <summary>
    ''' This event is raised when we validate a row and when we try to commit a row
    ''' </summary>
    ''' <remarks>Add any broken rules by adding them to the Row's broken rules collection</remarks>
    Public Overrides Sub CustomValidateRow(Row As FENSALIX_ReportRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")

        ' Normalising runs before the rule checks, so every validate and commit also forces
        ' CanChangeColumns off for source 4.
        UpdateStandardValues(Row)

        If Not Row.DataSourceID.HasValue Then
            'the report source that requires a data source
            If CType(Row.ReportSourceID, Integer?) = 1 Then
                Row.BrokenRules.Add("The report must have a data source specified")
            End If
        End If
    End Sub

    Public Sub UpdateStandardValues(Row As FENSALIX_ReportRow)
        ' Kept nullable to hold the result of the nullable comparison below.
        Dim IsMatrix As Boolean?

        ' ReportSourceID is compared as a nullable Integer, so a null source makes IsMatrix
        ' have no value rather than False. The HasValue test below then skips the change.
        IsMatrix = (CType(Row.ReportSourceID, Integer?) = 4)

        If IsMatrix.HasValue AndAlso IsMatrix Then
            If Row.CanChangeColumns Then
                ' blnEnable holds whether the column was read-only. The lock is lifted only in
                ' that case and put back afterwards, so a column that was writable stays
                ' writable.
                Dim blnEnable As Boolean = CanChangeColumnsColumn.ReadOnly
                If blnEnable Then CanChangeColumnsColumn.ReadOnly = False
                Row.CanChangeColumns = False
                If blnEnable Then CanChangeColumnsColumn.ReadOnly = True
            End If
        End If
    End Sub

    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_ReportRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim Lookup As FENSALIXLookup
        Dim LookupTable As FENSALIX_DatabaseDataTable
        If Column Is LinkedReportDatabaseColumn Then
            'first load all databases
            Lookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
            LookupTable = CType(Lookup.DataTable, FENSALIX_DatabaseDataTable)
            ' The lookup lists only enabled databases that support reports. The extra system
            ' databases are added after the load, so they join the loaded set.
            Lookup.DataView.Filters.SetColumnFilter(LookupTable.SupportsReportsColumn, True)
            Lookup.DataView.Filters.SetColumnFilter(LookupTable.IsEnabledColumn, True)
            LookupTable.TableAdapter.Load(LookupTable, Lookup.DataView)
            LookupTable.AddRowsForExtraSystemDatabases(True)

            Return Lookup
        Else
            Return MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
        End If
    End Function


    ''' <summary>
    '''   some values which are different for a newly created message
    ''' </summary>
    Public Shared Sub MessageDefaultValues(row As FENSALIX_ReportRow)
        ' Only the fields below are set. Everything else, such as ReportID, CreatedBy and the
        ' signature settings, keeps its current value.
        FENSALIXCheck.CheckNotNothing(row, "row")
        row.ReportName = "New Message"     'by default a report has a default name, the default title is just this
        row.IsDocument = False
        row.IsExport = False
        row.IsChart = False
        row.IsGrid = False
        row.IsPaper = False 'default to not a paper report
        row.IsSMS = False
        row.IsEmail = True
        row.IsEnvelope = False
        row.IsTeams = False
        row.IsNotification = False
        row.UseDocumentDiary = False
        row.ReportDataToUse = ReportDataToUse.Online
        row.ExportUseQuotes = False
        row.ExportIncludeHeader = False
        row.CanChangeColumns = True
        row.ExportUseQuotes = False
        row.ExportXMLAttributes = False
        row.ExportColumnDelimiter = ""

        row.PaperShowTotalsOnHeading = 0
        row.PaperHasHeading = False
        row.PaperRepeatLabelsOnAllHeadings = False
        row.IsAvailableFromCentralReports = True
        row.PaperIndent = 0
        row.PaperHeadingSpace = 0
        row.PaperShowLines = False
        row.PaperHasGrandTotals = False
        row.LabelFieldHeight = 1
        row.ChartShowAxisLabels = False
        row.ChartShowAxisLines = False
        row.ChartShowLegend = False
        row.ChartShowLegendDashBoard = False
        row.Chart3DOptions = Chart3DOptions.None
        row.ChartHeight = 0
        row.HideMatrixStatColumnLabelWhenOnlyOneStat = False
        row.IsMessage = True
        row.IsReport = False
        row.CanModifyMessageData = False
        row.CanModifyMessageTemplate = False
        row.EmailPriorityOrder = 1
        row.ChartHeight = Nothing
        row.IsLinkedToDataSourceScreens = True
        row.MessageRecordingOptionID = MessageRecordingOption.DetailsOnly
        ' Messages are always Standard, whatever DefaultNewReportsAsLinkedReport says.
        row.ReportSourceID = ReportSource.Standard
        row.EmailFromAddress = Nothing
        row.CcMessageToUser = False
        row.IncludesSubreport = False
    End Sub

    ''' <summary>
    ''' This creates a new report based on the passed in report - it is not saved
    ''' </summary>
    ''' <param name="rowToCopyFrom"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NewFENSALIX_ReportRow(rowToCopyFrom As FENSALIX_vReportsWithDataSourceLinksRow) As FENSALIX_ReportRow
        FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")
        ' The copy keeps the source ReportID, so it is the same report, not a new identity.
        ' Value throws if the source ReportID or ReportSourceID is null.
        Dim newrow As FENSALIX_ReportRow = NewRowWithoutDefaults()
        newrow.ReportID = rowToCopyFrom.ReportID.Value
        newrow.ReportSourceID = rowToCopyFrom.ReportSourceID.Value
        newrow.ReportName = rowToCopyFrom.ReportName
        newrow.IsMessage = rowToCopyFrom.IsMessage
        ' IsReport is the opposite of IsMessage. A null IsMessage gives IsReport True.
        newrow.IsReport = Not rowToCopyFrom.IsMessage.GetValueOrDefault
        newrow.IsPaper = rowToCopyFrom.IsPaper
        newrow.IsGrid = rowToCopyFrom.IsGrid
        newrow.IsExport = rowToCopyFrom.IsExport
        newrow.IsDocument = rowToCopyFrom.IsDocument
        newrow.IsChart = rowToCopyFrom.IsChart
        newrow.IsEmail = rowToCopyFrom.IsEmail
        newrow.IsEnvelope = rowToCopyFrom.IsEnvelope
        newrow.IsTeams = rowToCopyFrom.IsTeams
        newrow.IsNotification = rowToCopyFrom.IsNotification
        newrow.IsSMS = rowToCopyFrom.IsSMS
        newrow.IsFixed = rowToCopyFrom.IsFixed
        newrow.PrintableItem = rowToCopyFrom.GetPrintableItem
        newrow.ReportIDToReplace = rowToCopyFrom.ReportIDToReplace
        Return newrow
    End Function

    ''' <summary>
    ''' Since reports are the main infrastructure to the system, there t
    '''   thigs that come up so much that they have central code such as finding the report by its ID
    '''   * We should use auto complete so it is equally as easy for the developer to use these finders
    '''   * You can see all examples of how something has been done and use them
    '''   * Instead of each developer having to write their own each time they are needing a report, or user group - it there instead
    ''' </summary>
    ''' <param name="ReportID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FindReport(ReportID As Guid) As FENSALIX_ReportRow
        ' Guid.Empty returns Nothing without running a query, so callers can pass an unset ID
        ' without checking it first.
        If ReportID = Guid.Empty Then
            'if we had an ID of null, then don't try and find anything.  It's useful to call this sort
            'of function with null and expect it to return a null row without having to check for null first
            Return Nothing
        End If
        Dim dtReports = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)
        ' Set explicitly so the lookup finds the report regardless of the current user's
        ' report permissions.
        dtReports.IgnoreReportPermissionsWhenLoading = True
        Dim dstReports = FENSALIXDataViewDataSet.CreateDataViewDefault(dtReports)
        dstReports.Columns.AddAllColumns(False, False)
        dstReports.Filters.SetColumnFilter(dtReports.ReportIDColumn, ReportID)
        dtReports.TableAdapter.Load(dtReports, dstReports)
        ' Zero matches and several matches both return Nothing. A name shared by two reports
        ' does not return either one.
        If dtReports.Count = 1 Then
            Return dtReports(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' only a few things set for now
    ''' </summary>
    ''' <param name="ReportName"></param>
    ''' <param name="UserProps">pass in any userprops in non UI scenarios to get the cache to pick correctly</param>
    ''' <returns></returns>
    Public Shared Function FindReport(ReportName As String, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_ReportRow
        ' Only Nothing skips the query. An empty name is still searched for.
        If ReportName Is Nothing Then
            Return Nothing
        End If
        Dim dtReports = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)
        ' UserProps may be Nothing; it is passed to the table unchanged.
        dtReports.UserProps = UserProps
        dtReports.IgnoreReportPermissionsWhenLoading = True
        Dim dstReports = FENSALIXDataViewDataSet.CreateDataViewDefault(dtReports)
        dstReports.Columns.EnsureColumnIsSelected(False, False, dtReports.ReportNameColumn)
        dstReports.Filters.SetColumnFilter(dtReports.ReportNameColumn, ReportName)
        dtReports.TableAdapter.Load(dtReports, dstReports)
        If dtReports.Count = 1 Then
            Return dtReports(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' All three loading flags start True, so a new table ignores permissions, screen context
    ''' and disabled databases until a caller sets them False.
    ''' </summary>
    Private m_blnIgnoreReportPermissionsWhenLoading As Boolean = True
    Public Property IgnoreReportPermissionsWhenLoading As Boolean
        Get
            Return m_blnIgnoreReportPermissionsWhenLoading
        End Get
        Set(value As Boolean)
            m_blnIgnoreReportPermissionsWhenLoading = value
        End Set
    End Property

    Private m_blnIgnoreReportScreenContextWhenLoading As Boolean = True
    Public Property IgnoreReportScreenContextWhenLoading As Boolean
        Get
            Return m_blnIgnoreReportScreenContextWhenLoading
        End Get
        Set(value As Boolean)
            m_blnIgnoreReportScreenContextWhenLoading = value
        End Set
    End Property

    Private m_blnIgnoreDisabledDatabaseCheckingWhenLoading As Boolean = True
    Public Property IgnoreDisabledDatabaseCheckingWhenLoading As Boolean
        Get
            Return m_blnIgnoreDisabledDatabaseCheckingWhenLoading
        End Get
        Set(value As Boolean)
            m_blnIgnoreDisabledDatabaseCheckingWhenLoading = value
        End Set
    End Property

    Public Overrides Function Clone() As DataTable
        Dim tbl = MyBase.Clone
        ' The cast throws if the base Clone returns a table of another type.
        Dim rptTbl = CType(tbl, FENSALIX_ReportDataTable)
        ' These are plain instance fields, so they are copied by hand. Without this a clone
        ' would fall back to the initial True values.
        rptTbl.IgnoreReportPermissionsWhenLoading = Me.IgnoreReportPermissionsWhenLoading
        rptTbl.IgnoreReportScreenContextWhenLoading = Me.IgnoreReportScreenContextWhenLoading
        rptTbl.IgnoreDisabledDatabaseCheckingWhenLoading = Me.IgnoreDisabledDatabaseCheckingWhenLoading
        Return tbl
    End Function

    Public Function CreateDataViewForBuilderScreen(IsMessageView As Boolean) As FENSALIXDataViewDataSet
        'This returns the dataview for 
        Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        dstView.Columns.EnsureColumnsAreSelected(False, False, {ReportIDColumn, DataSourceIDColumn, ReportSourceIDColumn,
                                                                ReportDataViewIDColumn, DataSourceDataViewIDColumn, LinkedReportDatabaseColumn, DataSourceCaptionOverrideColumn})
        dstView.Columns.EnsureColumnsAreSelected(False, False, {IsPaperColumn, IsChartColumn, IsGridColumn, IsExportColumn, IsDocumentColumn, IsEmailColumn, IsSMSColumn, IsNotificationColumn, IsEnvelopeColumn, IsTeamsColumn, IsFixedColumn, ReportIDToReplaceColumn})
        dstView.Columns.EnsureColumnsAreSelected(False, False, {TitleAlignIDColumn, TitleBackColourColumn, TitleCaseIDColumn, TitleFontColourColumn, TitleFontNameColumn, TitleFontSizeColumn, TitleIsBoldColumn, TitleIsItalicColumn, TitleIsUnderlineColumn})
        dstView.Columns.EnsureColumnsAreSelected(True, False, {ReportNameColumn, DataSourceDescriptionColumn, IsAvailableFromCentralReportsColumn, IsFixedColumn})
        ' The tooltip is shown as a narrow indicator icon rather than as text.
        Dim krCol As FENSALIX_DataView_ColumnRow = dstView.Columns.EnsureColumnIsSelected(True, False, TooltipColumn)
        krCol.UseIndicatorIcon = True
        krCol.ColumnWidth = 30

        dstView.Columns.EnsureColumnIsSelected(True, False, CategoriesColumn).ColumnWidth = 90
        dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
        If IsMessageView Then
            dstView.Filters.SetColumnFilter(IsMessageColumn, True)
            ' The Teams filter exists only in the message view. With the feature enabled,
            ' Teams and other messages are listed together.
            If Not FENSALIXFeatures.IsTeamsMessageEnabled Then
                dstView.Filters.SetColumnFilter(IsTeamsColumn, False) 'hide Teams messages if not licensed
            End If
            ' ReportName must already be selected, at the EnsureColumnsAreSelected call above,
            ' or this lookup finds no column to set the caption on.
            dstView.Columns.FindByDataViewColumnName(ReportNameColumn.ColumnName).Caption = "Message Name"
        Else
            dstView.Filters.SetColumnFilter(IsMessageColumn, False)
        End If
        dstView.Columns.EnsureColumnIsSelected(False, False, IsAvailableFromDashBoardsColumn)
        Return dstView
    End Function

    Public Sub CreateDataViewForSelectionScreen(dstView As FENSALIXDataViewDataSet, IsMessageView As Boolean)
        'This returns the dataview for 
        dstView.Columns.EnsureColumnsAreSelected(False, False, {ReportIDColumn, DataSourceIDColumn, ReportSourceIDColumn,
                                                                ReportDataViewIDColumn, DataSourceDataViewIDColumn, LinkedReportDatabaseColumn})
        dstView.Columns.EnsureColumnsAreSelected(False, False, {IsPaperColumn, IsChartColumn, IsGridColumn, IsExportColumn, IsDocumentColumn, IsEmailColumn, IsEnvelopeColumn, IsSMSColumn, IsFixedColumn, ReportIDToReplaceColumn})
        dstView.Columns.EnsureColumnsAreSelected(False, False, {TitleAlignIDColumn, TitleBackColourColumn, TitleCaseIDColumn, TitleFontColourColumn, TitleFontNameColumn, TitleFontSizeColumn, TitleIsBoldColumn, TitleIsItalicColumn, TitleIsUnderlineColumn})
        dstView.Columns.EnsureColumnsAreSelected(True, False, {ReportNameColumn, CategoriesColumn})
        Dim krCol As FENSALIX_DataView_ColumnRow = dstView.Columns.EnsureColumnIsSelected(True, False, TooltipColumn)
        krCol.UseIndicatorIcon = True
        krCol.ColumnWidth = 25
        krCol.AutoAdjustFieldWidth = False  'we can't make rules that remove the value, therefore this could need lots of space even though it only usually has just a small number of entires
        dstView.Columns.EnsureColumnIsSelected(True, False, CategoriesColumn).ColumnWidth = 100
        dstView.Columns.EnsureColumnsAreSelected(True, False, {TooltipColumn})

        'this is called from the selection screen where we only want those which are availalble from
        'the selection screens
        dstView.Filters.SetColumnFilter(IsAvailableFromCentralReportsColumn, True)
        ' Rows that replace another report are kept off the selection screen.
        dstView.Filters.SetColumnFilter(ReportIDToReplaceColumn, Nothing, FilterOperator.OperatorIsBlank)

        If IsMessageView Then
            dstView.Filters.SetColumnFilter(IsMessageColumn, True)
            ' Depends on ReportNameColumn having been selected above, like the builder view.
            dstView.Columns.FindByDataViewColumnName(ReportNameColumn.ColumnName).Caption = "Message Name"
        Else
            dstView.Filters.SetColumnFilter(IsMessageColumn, False)
        End If
        dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
    End Sub

    Public Function CreateDataViewForPickSubreportWizardStep() As FENSALIXDataViewDataSet
        Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        dstView.Columns.AddPKColumns()
        dstView.Columns.EnsureColumnsAreSelected(True, False, {ReportNameColumn, CategoriesColumn, TooltipColumn})
        dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)

        dstView.Filters.SetColumnFilter(IsMessageColumn, False)
        ' Picks non-message Standard reports that are paper or chart. The bracket keeps the Or
        ' between IsPaper and IsChart only.
        dstView.Filters.SetColumnFilter(ReportSourceIDColumn, ReportSource.Standard)
        dstView.Filters.StartBracketBlock()
        dstView.Filters.AddRow(LogicAndOr.[And], IsPaperColumn, FilterOperator.OperatorEquals, True, False)
        dstView.Filters.AddRow(LogicAndOr.Or, IsChartColumn, FilterOperator.OperatorEquals, True, False)
        dstView.Filters.EndBracketBlock()

        Return dstView
    End Function

    Private m_DocumentTextLoadedReportIDs As New System.Collections.Generic.HashSet(Of Guid)

    ''' <summary>
    ''' ensures the documenttext is loaded
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="blnForceLoad"></param>
    ''' <remarks></remarks>
    Public Overridable Sub EnsureDocumentTextIsLoaded(row As FENSALIX_ReportRow, blnForceLoad As Boolean)
        If Not blnForceLoad Then
            'if the document is already loaded don't load it again
            If Len(FENSALIXDataTypeConverter.Convert(Of String)(row(row.Table.DocumentTextColumn))) <> 0 Then Exit Sub

            'if this row's text has already been loaded, don't load it again
            If row.Table.m_DocumentTextLoadedReportIDs.Contains(row.ReportID) Then Exit Sub

            'only load if it is a document, can also be an envelope
            If row.RowState = DataRowState.Added Then
                'only load it if it is a live row
                Exit Sub
            ElseIf Not row.IsDocument.GetValueOrDefault AndAlso Not row.IsEnvelope.GetValueOrDefault Then
                Exit Sub
            End If
        End If

        Dim dt As FENSALIX_ReportDataTable
        Dim dst As FENSALIXDataViewDataSet

        dt = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
        dt.AllowReloadData = False
        dst = FENSALIXDataViewDataSet.CreateDataView(dt)
        ' The query fetches only the key and DocumentText for this one row. The document body
        ' is not reloaded into the caller's table along with other columns.
        dst.Filters.SetPrimaryKeyFilter(row)
        dst.Columns.EnsureColumnsAreSelected(False, False, {dt.ReportIDColumn, dt.DocumentTextColumn})
        dt.IgnoreReportPermissionsWhenLoading = True
        Me.TableAdapter.Load(dt, dst)
        ' With zero or several matches nothing is copied and the flag stays unset, so the next
        ' call queries again.
        If dt.Count = 1 Then
            ' DocumentText may be read-only on the caller's table. The lock is lifted only for
            ' these writes and then restored to its previous value.
            Dim blnWasReadOnly As Boolean = row.Table.DocumentTextColumn.ReadOnly
            row.Table.DocumentTextColumn.ReadOnly = False
            row.DocumentText = dt(0).DocumentText
            ' Word optimisation needs non-empty text, the library-wide flag and the row's own
            ' DocumentEditExternally, which CustomDefaultValues seeds from that same flag.
            If Len(row.DocumentText) > 0 AndAlso FENSALIXDocumentLibrary.ShouldOptimiseForMSWord AndAlso row.DocumentEditExternally Then
                row.DocumentText = FENSALIXDocumentLibrary.OptimiseForMSWord(row.DocumentText)
            End If
            ' This runs on the text after any Word optimisation, so smart tags are removed
            ' from the final version.
            If Len(row.DocumentText) > 0 Then
                'remove the smart tags for some formats
                row.DocumentText = FENSALIXDocumentLibrary.RemoveSmartTagsFromDocument(row.DocumentText)
            End If
            row.Table.DocumentTextColumn.ReadOnly = blnWasReadOnly
            ' The column is marked as loaded even when the stored text is empty. The length
            ' check above then passes on the next call, and the record of this row's ID makes
            ' it exit instead of querying again.
            row.Table.DocumentTextColumn.IsColumnLoaded = True
            row.Table.m_DocumentTextLoadedReportIDs.Add(row.ReportID)
        End If
    End Sub

    Public Sub EnsureDocumentTextIsLoaded(row As FENSALIX_ReportRow)
        EnsureDocumentTextIsLoaded(row, False)
    End Sub

    Public Overrides Function GetRowCountForDataTableChanges(recordStates As DataViewRowState) As Integer
        Return FENSALIXDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)
    End Function

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return GetReportsDataSourcesForInvalidateCache()
    End Function

    Public Shared Function GetReportsDataSourcesForInvalidateCache() As String()
        ' Also returned by GetAdditionalDataSourcesForInvalidateCache, so any change to these
        ' sources invalidates cached report data.
        Return {"_FENSALIX_Report",
                "_FENSALIX_vReportsWithDataSourceLinksAll",
                "_FENSALIX_vReportsWithDataSourceLinks",
                "_FENSALIX_Permission_ObjectAction",
                "_FENSALIX_Permission_Object"} 'added here as we can't add this in as an additional datasource directly
    End Function

    ''' <summary>
    ''' returns true if the given row (report or message) should be editable for the current user
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    Public Shared Function DoesUserHavePermissionToEditReport(row As FENSALIX_ReportRow) As Boolean
        FENSALIXCheck.CheckNotNothing(row, "row")
        ' The row must belong to a FENSALIX_ReportDataTable, because UserProps and the current
        ' user name come from its table.
        Dim tbl As FENSALIX_ReportDataTable = row.Table
        Dim userProps = tbl.UserProps
        Dim UserName = tbl.GetCurrentUserName
        ' In a development environment everyone may edit, and no permission lookup is made.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then Return True
        ' The global edit permission is checked first. Only without it is the per-report or
        ' per-message permission consulted.
        If FENSALIXPermissionsLibrary.DoesUserHavePermission(UserName, "AllowEditAllReportsAndMessages", "Allow", "Action", True, userProps) Then
            Return True
        End If
        Dim obj As PermissionObjectType = PermissionObjectType.Report
        If row.IsMessage Then obj = PermissionObjectType.Message
        ' Edit permission is looked up by ReportName, so renaming a report or message changes
        ' which permission entry applies to it.
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(UserName, row.ReportName, "Edit", obj, True, userProps)
    End Function

    ''' <summary>
    ''' returns true if we have at least one report for the given groupname
    ''' </summary>
    ''' <param name="DataSourceID"></param>
    ''' <returns></returns>
    Public Shared Function HasReportForOfflineDataSource(DataSourceID As Guid) As Boolean
        Dim rpts = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)
        Dim RptView = FENSALIXDataViewDataSet.CreateDataView(rpts)
        'filter only on reports for this groupname which can be used in offline processing
        RptView.Columns.AddPKColumns()
        RptView.Filters.AddRow(LogicAndOr.[And], rpts.DataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
        RptView.Filters.AddRow(LogicAndOr.[And], rpts.UseOnlineDataColumn, FilterOperator.OperatorEquals, False, False)
        RptView.Filters.AddRow(LogicAndOr.[And], rpts.UseOfflineDataColumn, FilterOperator.OperatorEquals, True, False)
        ' Brackets give (IsReport and source 1) or IsMessage, ANDed with the data source and
        ' offline conditions above.
        RptView.Filters.StartBracketBlock()
        RptView.Filters.StartBracketBlock()
        RptView.Filters.AddRow(LogicAndOr.[And], rpts.IsReportColumn, FilterOperator.OperatorEquals, True, False)
        RptView.Filters.AddRow(LogicAndOr.[And], rpts.ReportSourceIDColumn, FilterOperator.OperatorEquals, 1, False)
        RptView.Filters.EndBracketBlock()
        RptView.Filters.StartBracketBlock()
        RptView.Filters.AddRow(LogicAndOr.Or, rpts.IsMessageColumn, FilterOperator.OperatorEquals, True, False)
        RptView.Filters.EndBracketBlock()
        RptView.Filters.EndBracketBlock()
        'only load one
        rpts.RowLoadLimit = 1
        rpts.TableAdapter.Load(rpts, RptView)
        Return rpts.Count > 0
    End Function

    ''' <summary>
    ''' loads reports suitable for dashboards into the rows passed in
    ''' </summary>
    Public Shared Function LoadReportsForDashboard() As FENSALIX_ReportDataTable
        Return LoadReportsForDashboard(Nothing)
    End Function

    ''' <summary>
    ''' Loads reports suitable for dashboards into the rows passed in.
    ''' If a category is passed in, only those reports in the category are selected.
    ''' </summary>
    Public Shared Function LoadReportsForDashboard(Category As String) As FENSALIX_ReportDataTable
        Dim rptTbl = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)()
        Dim rViewRep As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(rptTbl)
        rViewRep.Columns.EnsureColumnsAreSelected(False, False, rptTbl.ReportIDColumn, rptTbl.ReportNameColumn, rptTbl.CategoriesColumn)

        ' Selects ((source 1 or 5) and IsChart) or source 3, and then requires dashboard
        ' availability, IsReport and, if given, the category.
        rViewRep.Filters.StartBracketBlock() 'AND

        rViewRep.Filters.StartBracketBlock() 'nested 1
        rViewRep.Filters.StartBracketBlock() 'nested2

        'standard reports and grids are never 'matrix'
        rViewRep.Filters.AddRow(LogicAndOr.[And], rptTbl.ReportSourceIDColumn, FilterOperator.OperatorEquals, 1, False)
        rViewRep.Filters.AddRow(LogicAndOr.Or, rptTbl.ReportSourceIDColumn, FilterOperator.OperatorEquals, 5, False)
        rViewRep.Filters.EndBracketBlock()
        rViewRep.Filters.AddRow(LogicAndOr.[And], rptTbl.IsChartColumn, FilterOperator.OperatorEquals, True, False)
        rViewRep.Filters.EndBracketBlock()

        rViewRep.Filters.AddRow(LogicAndOr.Or, rptTbl.ReportSourceIDColumn, FilterOperator.OperatorEquals, 3, False)

        rViewRep.Filters.EndBracketBlock()
        rViewRep.Filters.AddRow(LogicAndOr.[And], rptTbl.IsAvailableFromDashBoardsColumn, FilterOperator.OperatorEquals, True, False)
        rViewRep.Filters.AddRow(LogicAndOr.[And], rptTbl.IsReportColumn, FilterOperator.OperatorEquals, True, False)
        ' Category Nothing adds no category filter. An empty string still filters for an exact
        ' match on CategoriesColumn.
        If Category IsNot Nothing Then
            rViewRep.Filters.AddRow(LogicAndOr.[And], rptTbl.CategoriesColumn, FilterOperator.OperatorEquals, Category, False)
        End If

        ' Unlike the FindReport overloads, this load honours report permissions and
        ' disabled-database checks. The result therefore depends on the current user.
        rptTbl.IgnoreDisabledDatabaseCheckingWhenLoading = False
        rptTbl.IgnoreReportPermissionsWhenLoading = False
        rptTbl.TableAdapter.Load(rptTbl, rViewRep)
        Return rptTbl
    End Function

    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
        'currently we don't need to do anything on the client
    End Sub

End Class
