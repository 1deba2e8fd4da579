' Builds the RDL Tablix element for a paper report by streaming XML through an XmlWriter.
' InitialiseTable stores the fonts, widths, group count and conditional formats.
' WriteTablixDataRegion then fixes the column count, writes the TablixBody columns and rows, and
' only after that writes the column and row hierarchies. The body pass fills shared state that the
' hierarchy pass reads (FieldRowCount, RowHierarchy_RowCount, ColumnWidthList,
' ShouldWriteEmptyColumn, TextBoxCount), so the body must be written first. Group heading rows and
' sub-report rows embed nested tablix writers. Each cell style value falls back from the column,
' to a copy-from column, to feature defaults, to report defaults.
Imports System.Xml
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class CCCRDLCTablix
    Inherits CCCbaseRDL
    ''' <summary>
    ''' Number of heading group levels. InitialiseTable sets it once and TableGroupCount exposes it;
    ''' almost every layout decision below tests it against 0.
    ''' </summary>
    Private m_TableGroupCount As Integer
    Public ReadOnly Property TableGroupCount() As Integer
        Get
            Return m_TableGroupCount
        End Get
    End Property

    ''' <summary>
    ''' Added to FieldRowCount to give RowHierarchy_RowCount. This class only reads it, so with its
    ''' initial 0 the sum equals FieldRowCount.
    ''' </summary>
    Protected Property GroupRowCount() As Integer = 0
    ''' <summary>
    ''' Number of TablixRow elements one label pass produced after wrapping the columns that did not
    ''' fit on one row. WriteTablixBody_TablixRows_Row sets it for label rows, and the row hierarchy
    ''' writers use it to emit one member per row. Field and total passes run the same wrapping code
    ''' over the same columns, so the count also describes them.
    ''' </summary>
    Protected Property FieldRowCount() As Integer = 0
    Protected Property VisibleFieldRowCount() As Integer = 0
    ''' <summary>
    ''' Running height of the rows written so far. Each row writer adds its own height, and group
    ''' and sub-report rows add the nested writer's total. The sub-report row also writes that total
    ''' as its row Height.
    ''' </summary>
    Private _sngHeightSoFar As Single
    Public Property sngHeightSoFar As Single
        Get
            Return _sngHeightSoFar
        End Get
        Set(value As Single)
            _sngHeightSoFar = value
        End Set
    End Property

    ''' <summary>
    ''' Total width of the body columns. It is set at the end of WriteTablixBody_TablixColumns and
    ''' falls back to ReportWidth when no column was written.
    ''' </summary>
    Private _sngWidthSoFar As Single
    Public Property sngWidthSoFar As Single
        Get
            Return _sngWidthSoFar
        End Get
        Set(value As Single)
            _sngWidthSoFar = value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by group index from 0 to the group count inclusive, so two groups give keys 0, 1 and
    ''' 2. Dictionary.Add rejects duplicate keys with an exception, so InitialiseTable can run only
    ''' once per instance.
    ''' </summary>
    Public ReadOnly clnTableGroups As New Generic.Dictionary(Of Integer, CCCRDLLibrary.RDLTableGroup)


    ''' <summary>
    ''' Used as the font of the one-cell rows and as the last fallback font for cells. It is passed
    ''' on to nested group and sub-report writers.
    ''' </summary>
    Public Overridable Property DefaultFontName As String
    ''' <summary>
    ''' Width available to the table, set by InitialiseTable. Inside WriteTablixDataRegion a
    ''' parameter of the same name hides this property. The filler column in
    ''' WriteTablixBody_TablixColumns reads the property itself.
    ''' </summary>
    Public Property ReportWidth As Single
    ''' <summary>
    ''' Number of body columns that fit the report width, not counting the filler column.
    ''' WriteTablixDataRegion sets it before any body or hierarchy output, and every cell count and
    ''' ColSpan below derives from it.
    ''' </summary>
    Protected Overridable Property ColumnHierarchy_ColumnCount As Integer
    ''' <summary>
    ''' Copy of the value returned by the non-heading column calculation.
    ''' </summary>
    Protected Overridable Property ColumnHierarchy_ColumnCount_NonHeadingColumnsCount As Integer

    ''' <summary>
    ''' Rows per data record: GroupRowCount plus FieldRowCount. It is set after the label rows are
    ''' written and sizes the details, subtotal and grand-total members in the row hierarchy.
    ''' </summary>
    Protected Overridable Property RowHierarchy_RowCount As Integer

    ''' <summary>
    ''' Indent per group level. It is added to a column width after multiplying by the group count
    ''' and CMToPointRate, but passed unconverted as cell padding. WriteTablixDataRegion replaces it
    ''' with PaperIndent when that has a value.
    ''' </summary>
    Protected Overridable Property LeftIndentSize As Decimal = 0.5D
    ''' <summary>
    ''' Right padding given to right-aligned field and label cells by WriteTablixBody_TextBoxStyle;
    ''' left-aligned cells get 0 on the right.
    ''' </summary>
    Protected Overridable Property RightIndentSize As Decimal = 1.5D

    ''' <summary>
    ''' Conditional formatting entries looked up by column caption while field cells are styled.
    ''' Nothing is allowed; the lookups test for it.
    ''' </summary>
    Protected Overridable Property ColumnFormatExpressions As New CCCRDLColumnFormatList
    ''' <summary>
    ''' Sequence for the names of empty filler textboxes (txtbox1, txtbox2, ...). Each writer that
    ''' uses a name increments it straight after, because RDL report item names must be unique
    ''' within a report.
    ''' </summary>
    Protected Overridable Property TextBoxCount As Integer = 1
    ''' <summary>
    ''' The two rates multiply to 1 (0.035 × 28.5714... = 1), so each is the reciprocal of the
    ''' other. CMToPointRate turns the group indent into column-width units.
    ''' </summary>
    Protected ReadOnly Property PointToCMRate As Decimal
        Get
            Return 0.035D
        End Get
    End Property
    Protected ReadOnly Property CMToPointRate As Decimal
        Get
            Return 28.571428571428571428571428571D
        End Get
    End Property
    ''' <summary>
    ''' False unless a report, at least one report row and a ReportRow all exist; after that, the
    ''' PaperShowLines flag decides, with an unset flag read as False. It drives every separator
    ''' line row and most underline borders below.
    ''' </summary>
    Protected ReadOnly Property PaperShowLine As Boolean
        Get
            If Report Is Nothing Then Return False
            If Report.Report.Rows.Count < 1 Then Return False
            If ReportRow Is Nothing Then Return False
            Return ReportRow.PaperShowLines.GetValueOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Filled by WriteTablixBody_TablixColumns with one Object array per written column: width,
    ''' running width, report column, view column. Group heading rows and nested group tablixes read
    ''' indexes 1 to 3.
    ''' </summary>
    Public Property ColumnWidthList As ArrayList

    ''' <summary>
    ''' Created only in the collapsible layout. Its entries hold the view column at index 2 and the
    ''' report column at index 3, the reverse of ColumnWidthList.
    ''' </summary>
    Public Property ColumnWidthListTotalHeader As ArrayList
    ''' <summary>
    ''' Set True by the column-count calculation when the counted columns plus the group indent
    ''' leave spare width. Every row writer then adds one extra cell or widens its ColSpan by one,
    ''' so each row's cell count matches the extra TablixColumn.
    ''' </summary>
    Protected Property ShouldWriteEmptyColumn As Boolean = False

    ''' <summary>
    ''' InitialiseTable turns this off when the notes text is blank. The notes row and its row
    ''' hierarchy member therefore appear together or not at all.
    ''' </summary>
    Protected Property IncludeLastPageNotes As Boolean
    ''' <summary>
    ''' Handed to each sub-report writer when WriteTablixBody_TablixRows_SubReportRow creates it.
    ''' </summary>
    Public Property SubReportCounter As Integer

    ''' <summary>
    ''' Loaded on first read and cached. A Nothing result is not cached, so the next read loads
    ''' again.
    ''' </summary>
    Protected Overridable ReadOnly Property LastPageNotes As String
        Get
            If m_LastPageNotes Is Nothing Then
                m_LastPageNotes = GetFooterNotesText()
            End If
            Return m_LastPageNotes
        End Get
    End Property

    ''' <summary>
    ''' Nothing leaves the collapsible-heading decision to the report settings. It is copied into
    ''' nested group tablixes so parent and child take the same layout.
    ''' </summary>
    Public Property UseCollapsibleHeadingsOverride As Boolean? = Nothing

    ''' <summary>
    ''' Central switch between the collapsible and the ordinary heading layouts. It is re-evaluated
    ''' on every read from the current Report and override, not cached.
    ''' </summary>
    Protected ReadOnly Property ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings As Boolean
        Get
            Return CCCRDLLibrary.GetReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings(Report, UseCollapsibleHeadingsOverride)
        End Get
    End Property

    ''' <summary>
    ''' False when ReportRow is missing; otherwise an unset region type is read as the default value
    ''' before comparing with MatrixDataRegion.
    ''' </summary>
    Protected ReadOnly Property IsMatrixReport As Boolean
        Get
            If ReportRow Is Nothing Then Return False
            Return ReportRow.PaperDataRegionTypeID.GetValueOrDefault = PaperDataRegion.MatrixDataRegion
        End Get
    End Property

    ''' <summary>
    ''' Built on first read by GetMatrixColumnTable and then cached. The three row arrays and three
    ''' filtered views below are all taken from this one table, so later changes to the report
    ''' columns are not reflected once it exists.
    ''' </summary>
    Protected Overridable ReadOnly Property MatrixColumnTable As FENSALIX_Report_ColumnDataTable
        Get
            If m_tblMatrixColumns Is Nothing Then
                m_tblMatrixColumns = GetMatrixColumnTable()
            End If

            Return m_tblMatrixColumns
        End Get
    End Property

    ''' <summary>
    ''' Statistic columns, those whose aggregation type is neither NotSet nor Pivot, in
    ''' ReportColumnOrder. They are selected through the cached view once, then reused.
    ''' </summary>
    Protected Overridable ReadOnly Property MatrixColumnTable_StatsRows As FENSALIX_Report_ColumnRow()
        Get
            If m_MatrixColumnTable_StatsRows Is Nothing Then
                m_MatrixColumnTable_StatsRows = MatrixColumnTable.Select(MatrixColumnTable_StatsColumnsDataview)
            End If

            Return m_MatrixColumnTable_StatsRows
        End Get
    End Property

    ''' <summary>
    ''' Group-by columns, those with aggregation type NotSet, in ReportColumnOrder, cached after the
    ''' first read.
    ''' </summary>
    Protected Overridable ReadOnly Property MatrixColumnTable_GroupByRows As FENSALIX_Report_ColumnRow()
        Get
            If m_MatrixColumnTable_GroupByRows Is Nothing Then
                m_MatrixColumnTable_GroupByRows = MatrixColumnTable.Select(MatrixColumnTable_GroupByColumnsDataview)
            End If

            Return m_MatrixColumnTable_GroupByRows
        End Get
    End Property

    ''' <summary>
    ''' Pivot columns in ReportColumnOrder, cached after the first read.
    ''' </summary>
    Protected Overridable ReadOnly Property MatrixColumnTable_PivotRows As FENSALIX_Report_ColumnRow()
        Get
            If m_MatrixColumnTable_PivotRows Is Nothing Then
                m_MatrixColumnTable_PivotRows = MatrixColumnTable.Select(MatrixColumnTable_PivotColumnsDataview)
            End If

            Return m_MatrixColumnTable_PivotRows
        End Get
    End Property

    ''' <summary>
    ''' Created on first use over MatrixColumnTable. It compares MatrixAggregationTypeID with
    ''' not-equals against the comma-joined byte values of NotSet and Pivot, and sorts ascending by
    ''' report column order.
    ''' </summary>
    Private ReadOnly Property MatrixColumnTable_StatsColumnsDataview As FENSALIXDataViewDataSet
        Get
            If m_MatrixColumnTable_StatsColumnsDataview Is Nothing Then
                m_MatrixColumnTable_StatsColumnsDataview = FENSALIXDataViewDataSet.CreateDataView(MatrixColumnTable)
                m_MatrixColumnTable_StatsColumnsDataview.Filters.SetColumnFilter(MatrixColumnTable.MatrixAggregationTypeIDColumn, CByte(MatrixAggregationType.NotSet).ToString & "," & CByte(MatrixAggregationType.Pivot).ToString, FilterOperator.OperatorNotEquals)
                m_MatrixColumnTable_StatsColumnsDataview.SortOrders.SetColumnSortOrder(SortDirection.Ascending, MatrixColumnTable.ReportColumnOrderColumn)
            End If

            Return m_MatrixColumnTable_StatsColumnsDataview
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the statistics view, but keeps only NotSet with an equals filter.
    ''' </summary>
    Private ReadOnly Property MatrixColumnTable_GroupByColumnsDataview As FENSALIXDataViewDataSet
        Get
            If m_MatrixColumnTable_GroupByColumnsDataview Is Nothing Then
                m_MatrixColumnTable_GroupByColumnsDataview = FENSALIXDataViewDataSet.CreateDataView(MatrixColumnTable)
                m_MatrixColumnTable_GroupByColumnsDataview.Filters.SetColumnFilter(MatrixColumnTable.MatrixAggregationTypeIDColumn, CByte(MatrixAggregationType.NotSet).ToString, FilterOperator.OperatorEquals)
                m_MatrixColumnTable_GroupByColumnsDataview.SortOrders.SetColumnSortOrder(SortDirection.Ascending, MatrixColumnTable.ReportColumnOrderColumn)
            End If

            Return m_MatrixColumnTable_GroupByColumnsDataview
        End Get
    End Property

    ''' <summary>
    ''' Same pattern again, keeping only Pivot.
    ''' </summary>
    Private ReadOnly Property MatrixColumnTable_PivotColumnsDataview As FENSALIXDataViewDataSet
        Get
            If m_MatrixColumnTable_PivotColumnsDataview Is Nothing Then
                m_MatrixColumnTable_PivotColumnsDataview = FENSALIXDataViewDataSet.CreateDataView(MatrixColumnTable)
                m_MatrixColumnTable_PivotColumnsDataview.Filters.SetColumnFilter(MatrixColumnTable.MatrixAggregationTypeIDColumn, CByte(MatrixAggregationType.Pivot).ToString, FilterOperator.OperatorEquals)
                m_MatrixColumnTable_PivotColumnsDataview.SortOrders.SetColumnSortOrder(SortDirection.Ascending, MatrixColumnTable.ReportColumnOrderColumn)
            End If

            Return m_MatrixColumnTable_PivotColumnsDataview
        End Get
    End Property

    ''' <summary>
    ''' Backing caches for the lazy matrix properties above. Within this class they are only filled,
    ''' never reset.
    ''' </summary>
    Protected m_tblMatrixColumns As FENSALIX_Report_ColumnDataTable
    Protected m_MatrixColumnTable_StatsRows As FENSALIX_Report_ColumnRow() = Nothing
    Protected m_MatrixColumnTable_GroupByRows As FENSALIX_Report_ColumnRow() = Nothing
    Protected m_MatrixColumnTable_PivotRows As FENSALIX_Report_ColumnRow() = Nothing
    Protected m_MatrixColumnTable_StatsColumnsDataview As FENSALIXDataViewDataSet = Nothing
    Protected m_MatrixColumnTable_GroupByColumnsDataview As FENSALIXDataViewDataSet = Nothing
    Protected m_MatrixColumnTable_PivotColumnsDataview As FENSALIXDataViewDataSet = Nothing
    Private m_LastPageNotes As String = Nothing

    ''' <summary>
    ''' Passed to CCCRDLFeatures.ShouldUseRDLFeatureSettings wherever feature default colours, fonts
    ''' or sizes may apply. It is copied to nested group and sub-report writers so they decide the
    ''' same way.
    ''' </summary>
    Public Property LoadInDashboard As Boolean = False

    Public Overridable Sub InitialiseTable(dstReport As FENSALIXReportDataSet,
                                dstUserViewForReport As FENSALIXDataViewDataSet,
                                dstUserViewForReportDataSource As FENSALIXDataViewDataSet,
                                intTableGroupCount As Integer,
                                strDefaultFontName As String,
                                decDefaultFontSize As Decimal?,
                                slgReportWidth As Single,
                                lstColumnFormatExpressions As CCCRDLColumnFormatList,
                                sngTopLocation As Single,
                                m_blnIncludeLastPageNotes As Boolean)
        ' Base initialisation comes before anything here reads report state, including the
        ' LastPageNotes load at the end of this method.
        Me.Initialise(dstReport, dstUserViewForReport, dstUserViewForReportDataSource)
        ' The bound is inclusive: a group count of 3 creates four table groups numbered 0 to 3.
        For i As Integer = 0 To intTableGroupCount
            clnTableGroups.Add(i, New CCCRDLLibrary.RDLTableGroup(i))
        Next
        ' DefaultFontSize is set through the base class name, so the value is shared by every
        ' instance, including nested group and sub-report writers created later.
        CCCbaseRDL.DefaultFontSize = decDefaultFontSize
        DefaultFontName = strDefaultFontName
        ReportWidth = slgReportWidth
        m_TableGroupCount = intTableGroupCount
        ColumnFormatExpressions = lstColumnFormatExpressions
        TopLocation = sngTopLocation
        IncludeLastPageNotes = m_blnIncludeLastPageNotes
        ' Reading LastPageNotes here loads and caches the footer notes text. A blank result
        ' switches the notes row off even when the caller asked for it.
        If FENSALIXBlankLibrary.IsBlank(LastPageNotes) Then
            IncludeLastPageNotes = False
        End If
    End Sub

    Protected Overridable Sub WriteTablixColumnHierarchy(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            ' One empty TablixMember per counted body column, plus one for the filler column. The
            ' member count must equal the number of TablixColumn elements the body writes, which
            ' RDL requires.
            .WriteStartElement("TablixColumnHierarchy")
            .WriteStartElement("TablixMembers")
            For i As Integer = 0 To ColumnHierarchy_ColumnCount - 1
                .WriteElementString("TablixMember", "")
            Next

            If ShouldWriteEmptyColumn Then
                .WriteElementString("TablixMember", "")
            End If
            .WriteEndElement() 'End TablixMembers
            .WriteEndElement() 'End TablixColumnHierarchy
        End With
    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            ' Row members follow the order in which WriteTablixBody_TablixRows writes rows:
            ' optional total-header label rows, the label and heading section, the group or
            ' details section, grand totals and last-page notes. Each leaf member pairs with
            ' exactly one TablixRow, so any row added or removed in the body needs the matching
            ' change here.
            .WriteStartElement("TablixRowHierarchy")
            .WriteStartElement("TablixMembers")
            ' Collapsible layout with repeated labels: one member per total-header label row,
            ' matching the label rows written first in the body under the same conditions.
            If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault AndAlso ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso TableGroupCount > 0 Then
                For i As Integer = 0 To FieldRowCount - 1
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement()
                Next
            End If

            ' With headings, groups and repeated labels together, the label rows sit inside the
            ' innermost group, so nothing is written at this level. In every other case the
            ' first-row section is written here. FieldRowCount - 1 is an inclusive loop bound,
            ' giving FieldRowCount members.
            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 Then
                If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault = False Then
                    WriteTablixRowHierarchy_GroupSection_TablixMember(xmlWriter, FieldRowCount - 1)
                End If

            Else
                WriteTablixRowHierarchy_GroupSection_TablixMember(xmlWriter, FieldRowCount - 1)
            End If
            WriteTablixRowHierarchy_GroupSection(xmlWriter)
            WriteTablixRowHierarchy_GrandTotals(xmlWriter)
            WriteTablixRowHierarchy_LastPageNotes(xmlWriter)
            .WriteEndElement() 'End TablixMembers
            .WriteEndElement() 'End TablixRowHierarchy
        End With
    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy_GroupSection_TablixMember(xmlWriter As System.Xml.XmlWriter, LoopCount As Integer)
        With xmlWriter
            'Write the first row.
            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 Then
                ' Ordinary headings: LoopCount is inclusive, so FieldRowCount - 1 yields
                ' FieldRowCount label members, each repeated on every page and kept with the group
                ' after it. The extra member pairs with the separator line row when PaperShowLine
                ' is on.
                If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault = False Then
                    For i As Integer = 0 To LoopCount
                        .WriteStartElement("TablixMember")
                        .WriteElementString("KeepWithGroup", "After")
                        .WriteElementString("RepeatOnNewPage", "true")
                        .WriteElementString("KeepTogether", "true")
                        .WriteEndElement()
                    Next
                    If PaperShowLine Then
                        .WriteStartElement("TablixMember")
                        .WriteElementString("RepeatOnNewPage", "true")
                        .WriteElementString("KeepWithGroup", "After")
                        .WriteEndElement()
                    End If
                Else
                    ' WriteTablixRowHierarchy does not call this method when repeated labels are
                    ' on with headings and groups, so this single-member branch is only reached by
                    ' other callers.
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteElementString("RepeatOnNewPage", "true")
                    .WriteElementString("KeepTogether", "true")
                    .WriteEndElement()
                End If
            Else
                ' Without headings or groups the body writes only the label rows and an optional
                ' line row before the details, so the same members as the ordinary heading case
                ' are written.
                For i As Integer = 0 To LoopCount
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteElementString("RepeatOnNewPage", "true")
                    .WriteElementString("KeepTogether", "true")
                    .WriteEndElement()
                Next
                If PaperShowLine Then
                    .WriteStartElement("TablixMember")
                    .WriteElementString("RepeatOnNewPage", "true")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Headings with at least one group start the recursive nested-group writer at the outermost
    ''' level, passing the group count as the remaining count. Otherwise a flat Details member is
    ''' written.
    ''' </summary>
    Protected Overridable Sub WriteTablixRowHierarchy_GroupSection(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 Then
            WriteTablixRowHierarchy_GroupSection_WithHeading(xmlWriter, TableGroupCount, TableGroupCount)
        Else
            WriteTablixRowHierarchy_GroupSection_WithNoHeading(xmlWriter)

        End If
    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy_GroupSection_WithHeading(xmlWriter As System.Xml.XmlWriter, RemainingGroupCount As Integer,
                                                                               TableGroupCount As Integer)
        With xmlWriter
            ' GroupCount is the 1-based level being written. With 3 groups, a remaining count of 3
            ' gives level 1, 2 gives 2, 1 gives 3, and 0 gives 4. Level 4 is past the last group,
            ' so the group and sort sections write nothing and the members section writes the
            ' Details group.
            Dim GroupCount As Integer = (TableGroupCount - RemainingGroupCount) + 1
            ' Each level is one TablixMember holding its Group, SortExpressions and child
            ' TablixMembers. The child section recurses for the next level, nesting groups from
            ' outermost to innermost.
            .WriteStartElement("TablixMember")
            WriteTablixHierarchy_GroupSection_WithHeading_GroupSection(xmlWriter, GroupCount, TableGroupCount)
            WriteTablixHierarchy_GroupSection_WithHeading_SortExpressionSection(xmlWriter, GroupCount)
            WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection(xmlWriter, RemainingGroupCount)
            .WriteEndElement() 'End The TableRowHeirachy
        End With
    End Sub

    ''' <summary>
    ''' A member is written only for a positive heading space, so it must pair with a space row
    ''' written under the same condition.
    ''' </summary>
    Protected Overridable Sub WriteTablixHierarchy_SpaceHeading(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHeadingSpace.HasValue AndAlso
                ReportRow.PaperHeadingSpace > 0 Then
            xmlWriter.WriteStartElement("TablixMember")
            xmlWriter.WriteElementString("KeepWithGroup", "Before")
            xmlWriter.WriteElementString("KeepTogether", "true")
            xmlWriter.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' Always writes one member kept with the group before it; callers decide when the matching
    ''' line or space row exists.
    ''' </summary>
    Protected Overridable Sub WriteTablixHierarchy_LineHeading(xmlWriter As System.Xml.XmlWriter)
        xmlWriter.WriteStartElement("TablixMember")
        xmlWriter.WriteElementString("KeepWithGroup", "Before")
        xmlWriter.WriteElementString("KeepTogether", "true")
        xmlWriter.WriteEndElement()
    End Sub

    Protected Overridable Sub WriteTablixHierarchy_GroupSection_WithHeading_GroupSection(xmlWriter As System.Xml.XmlWriter,
                                                                                         GroupCount As Integer,
                                                                                         TableGroupCount As Integer)
        ' Guards the call made at the Details level, where GroupCount has passed TableGroupCount
        ' and no Group element is wanted.
        If GroupCount <= TableGroupCount Then
            With xmlWriter
                ' Visible columns whose heading level is GroupCount, in view order. A level with
                ' no such column gets no Group element at all.
                Dim rowColumns = Report.Columns.SelectVisibleOrdered(ViewForReport, GroupCount, TableGroupCount).ToArray
                If rowColumns.Length > 0 Then
                    .WriteStartElement("Group")
                    ' Names follow the level number, for example Group2 for the second level, with
                    ' the RDL suffix appended.
                    .WriteAttributeString("Name", String.Format("Group{0}", GroupCount) & GetRDLSuffix)
                    .WriteStartElement("GroupExpressions")
                    For Each rowReportColumn As FENSALIX_Report_ColumnRow In rowColumns
                        ' Report columns are matched to view columns by caption. A column with no
                        ' match in the view adds no GroupExpression.
                        Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(rowReportColumn.Caption)
                        If rowDataViewColumn IsNot Nothing Then
                            .WriteElementString("GroupExpression", GetFieldValueExpression(rowReportColumn, rowDataViewColumn))
                        End If
                    Next
                    .WriteEndElement() 'End Group Expressions
                    WriteTablixHierarchy_GroupSection_WithHeading_PageBreakSection(xmlWriter, GroupCount)
                    .WriteEndElement() 'End Group

                    ' In the collapsible layout every level below the first starts hidden. It is
                    ' toggled by the textbox of the first column of the level above, named textbox
                    ' plus that cleaned caption and the suffix. Level 1 always stays visible.
                    If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso GroupCount > 1 Then
                        Dim parentGroup = Report.Columns.SelectVisibleOrdered(ViewForReport, GroupCount - 1, TableGroupCount).ToArray
                        If parentGroup IsNot Nothing AndAlso parentGroup.Length >= 1 Then
                            Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(parentGroup(0).Caption)
                            If rowDataViewColumn IsNot Nothing Then
                                .WriteStartElement("Visibility")
                                .WriteElementString("Hidden", "true")
                                .WriteElementString("ToggleItem", String.Format("textbox{0}", CCCRDLLibrary.CleanColumnName(rowDataViewColumn.Caption) & GetRDLSuffix))
                                .WriteEndElement() ' End Visibility
                            End If
                        End If
                    End If
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' A page break between group instances is written only for the level equal to
    ''' PaperStartNewPageOnHeading. A setting of 2 breaks between second-level groups and at no
    ''' other level; an unset setting writes no break.
    ''' </summary>
    Protected Overridable Sub WriteTablixHierarchy_GroupSection_WithHeading_PageBreakSection(xmlWriter As System.Xml.XmlWriter,
                                                                                             GroupCount As Integer)
        With xmlWriter
            If Report.ReportRow.PaperStartNewPageOnHeading.HasValue Then
                If GroupCount = Report.ReportRow.PaperStartNewPageOnHeading.GetValueOrDefault Then
                    .WriteStartElement("PageBreak")
                    .WriteElementString("BreakLocation", "Between")
                    .WriteEndElement() 'End Break
                End If
            End If
        End With
    End Sub
    Protected Overridable Sub WriteTablixHierarchy_GroupSection_WithHeading_SortExpressionSection(xmlWriter As System.Xml.XmlWriter,
                                                                                                  GroupCount As Integer)
        ' Each level is sorted by the same columns used as its group expressions, ascending unless
        ' the report's sort order for that caption is Descending. A column missing from the view
        ' still produces an empty SortExpression element.
        If GroupCount <= TableGroupCount Then
            With xmlWriter
                Dim rowColumns = Report.Columns.SelectVisibleOrdered(ViewForReport, GroupCount, TableGroupCount).ToArray
                If rowColumns.Length > 0 Then
                    .WriteStartElement("SortExpressions")
                    For Each rowReportColumn As FENSALIX_Report_ColumnRow In rowColumns
                        .WriteStartElement("SortExpression")
                        Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(rowReportColumn.Caption)
                        If rowDataViewColumn IsNot Nothing Then
                            .WriteElementString("Value", GetFieldValueExpression(rowReportColumn, rowDataViewColumn))
                            Dim sortDir = Report.SortOrders.GetSortOrderForColumn(rowReportColumn.Caption)
                            If sortDir.HasValue AndAlso sortDir.Value = SortDirection.Descending Then
                                .WriteElementString("Direction", "Descending")
                            End If
                        End If
                        .WriteEndElement() 'End SortExpression
                    Next
                    .WriteEndElement() 'End SortExpressions
                End If
            End With
        End If
    End Sub
    Protected Overridable Sub WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection(xmlWriter As System.Xml.XmlWriter,
                                                                                         RemainingGroupCount As Integer)
        With xmlWriter
            ' A remaining count of 0 means the recursion has passed the innermost level. This
            ' member becomes the Details group, holding one child per field row plus one for the
            ' sub-report row.
            If RemainingGroupCount = 0 Then
                'Writing Details:
                .WriteStartElement("Group")
                .WriteAttributeString("Name", "Details" & GetRDLSuffix)
                .WriteEndElement() 'End Group
                ' In the collapsible layout the detail rows start hidden and are toggled from the
                ' innermost group's heading textbox.
                WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection_ToggleItem(xmlWriter, TableGroupCount)
                .WriteStartElement("TablixMembers")
                ' One member per wrapped field row, using the row count measured on the label
                ' pass.
                If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 Then
                    For i As Integer = 0 To FieldRowCount - 1
                        .WriteStartElement("TablixMember")
                        .WriteElementString("KeepWithGroup", "After")
                        .WriteEndElement() 'End TablixMember
                    Next
                End If
                ' Pairs with the row WriteTablixBody_TablixRows_SubReportRow writes under the same
                ' condition.
                If ReportRow.IncludesSubreport.GetValueOrDefault AndAlso NonDrillthroughSubReportCount > 0 Then
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement() 'End TablixMember
                End If
                .WriteEndElement() 'End TablixMembers
            Else
                'Writing Other Groups
                'Writing TablixMembers
                .WriteStartElement("TablixMembers")
                ' For a group level the children come in this order: the member for this level's
                ' heading row, optional label members, the next level, then this level's subtotal
                ' or spacer members. Subtotals therefore follow their group's detail rows in the
                ' rendered output.
                If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                        TableGroupCount > 0 Then
                    'Write TablixMember Before This
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteElementString("RepeatOnNewPage", "true")
                    .WriteEndElement()
                    ' With repeated labels only the innermost level (remaining count 1) carries
                    ' the label rows and the line row. They then repeat under every innermost
                    ' heading rather than once at the top.
                    If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault Then
                        If RemainingGroupCount = 1 Then
                            'Add The rows in here so that  only last row gets the Repeate on new page
                            For i As Integer = 0 To FieldRowCount - 1
                                .WriteStartElement("TablixMember")
                                ' Each repeated label member takes the same toggle as the detail
                                ' rows in the collapsible layout.
                                WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection_ToggleItem(xmlWriter, TableGroupCount)
                                .WriteElementString("KeepWithGroup", "After")
                                .WriteElementString("RepeatOnNewPage", "true")
                                .WriteEndElement() 'End TablixMember
                            Next
                            If FieldRowCount > 0 AndAlso PaperShowLine Then
                                .WriteStartElement("TablixMember")
                                WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection_ToggleItem(xmlWriter, TableGroupCount)
                                .WriteElementString("KeepWithGroup", "After")
                                .WriteElementString("RepeatOnNewPage", "true")
                                .WriteEndElement() 'End TablixMember
                            End If
                        End If
                        'Add last row with the  TablixMember   Wait till last row is added
                    ElseIf ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault AndAlso FieldRowCount > 0 AndAlso
                        RemainingGroupCount = 1 AndAlso PaperShowLine Then
                        .WriteStartElement("TablixMember")
                        .WriteElementString("KeepWithGroup", "After")
                        .WriteElementString("RepeatOnNewPage", "true")
                        .WriteEndElement()
                    End If
                End If
                ' Recurse into the next level while there are non-heading columns to show or
                ' deeper groups remain. At the innermost level with no detail columns the Details
                ' group is skipped, and only a sub-report member may be added.
                If GetNonGroupHeadingColumnsCount() > 0 OrElse RemainingGroupCount > 1 Then
                    WriteTablixRowHierarchy_GroupSection_WithHeading(xmlWriter, RemainingGroupCount - 1, TableGroupCount)
                ElseIf ReportRow.IncludesSubreport.GetValueOrDefault AndAlso NonDrillthroughSubReportCount > 0 Then
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement() 'End TablixMember
                End If
                ' Subtotal members are written only in the ordinary heading layout with a positive
                ' totals-on-heading setting. The collapsible layout shows totals in the heading
                ' rows instead.
                If Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault > 0 Then
                    Dim bolShowSubTotalRowGroup As Boolean = False
                    ' When the setting equals the group count the test always passes, because the
                    ' remaining count never exceeds the group count. Otherwise the current level,
                    ' TableGroupCount - RemainingGroupCount + 1, must not exceed the setting. With
                    ' 3 groups and a setting of 2, levels 1 and 2 get subtotals and level 3 does
                    ' not.
                    If TableGroupCount = ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault Then
                        bolShowSubTotalRowGroup = RemainingGroupCount <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault
                    Else
                        bolShowSubTotalRowGroup = (TableGroupCount -
                            RemainingGroupCount + 1) <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault
                    End If
                    If bolShowSubTotalRowGroup Then

                        ' The loop runs RowHierarchy_RowCount + 1 times: one member for the
                        ' subtotal label row and one per wrapped subtotal field row, matching
                        ' WriteTablixBody_TablixRows_SubTotalRows. With FieldRowCount 2 that is 3
                        ' members.
                        For i As Integer = 0 To RowHierarchy_RowCount  'x2 Because 1 row for field, 1 for each subtotal
                            .WriteStartElement("TablixMember")
                            .WriteElementString("KeepWithGroup", "Before")
                            .WriteElementString("KeepTogether", "true")
                            .WriteEndElement()
                        Next

                        ' The empty first arm means a line member is written only when a separator
                        ' line is shown or a positive heading space exists. The body uses the same
                        ' test before writing its heading space line row for each level.
                        If Not PaperShowLine AndAlso (Not ReportRow.PaperHeadingSpace.HasValue OrElse ReportRow.PaperHeadingSpace.GetValueOrDefault <= 0) Then
                        Else
                            WriteTablixHierarchy_LineHeading(xmlWriter)
                        End If
                    End If
                Else
                    ' Otherwise only the innermost level gets a trailing member. It pairs with the
                    ' single spacer or line row the body writes after the details.
                    If RemainingGroupCount = 1 Then
                        If (FieldRowCount > 0 AndAlso PaperShowLine) OrElse (ReportRow.PaperHeadingSpace.HasValue AndAlso ReportRow.PaperHeadingSpace.GetValueOrDefault > 0) Then
                            WriteTablixHierarchy_LineHeading(xmlWriter)
                        End If
                    End If
                End If


                'Add TAblixMember For the Heading Total
                .WriteEndElement() 'End TablixMembers
            End If
        End With
    End Sub

    Protected Overridable Sub WriteTablixHierarchy_GroupSection_WithHeading_TablixMembersSection_ToggleItem(xmlWriter As System.Xml.XmlWriter,
                                                                                                        TableGroupCount As Integer)
        ' No Visibility element is written outside the collapsible layout, or when the innermost
        ' level has no column present in the view.
        If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then

            ' The first visible column of the innermost level (TableGroupCount) supplies the
            ' toggle textbox for rows that sit below every group heading.
            Dim parentGroup = Report.Columns.SelectVisibleOrdered(ViewForReport, TableGroupCount, TableGroupCount)
            If parentGroup IsNot Nothing AndAlso parentGroup.Length >= 1 Then
                Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(parentGroup(0).Caption)
                If rowDataViewColumn IsNot Nothing Then
                    xmlWriter.WriteStartElement("Visibility")
                    xmlWriter.WriteElementString("Hidden", "true")
                    xmlWriter.WriteElementString("ToggleItem", String.Format("textbox{0}", CCCRDLLibrary.CleanColumnName(rowDataViewColumn.Caption) & GetRDLSuffix))
                    xmlWriter.WriteEndElement() ' End Visibility
                End If
            End If
        End If

    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy_GroupSection_WithNoHeading(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            'Write Details Group:
            .WriteStartElement("TablixMember")
            ' Flat layout with one Details member. With more than one row per record it gets one
            ' child per row, plus one for the sub-report row.
            .WriteStartElement("Group")
            .WriteAttributeString("Name", "Details" & GetRDLSuffix)
            .WriteEndElement() 'End Group

            ' With a single row per record the Details member itself is the leaf for that row. If
            ' a sub-report row follows, two children are needed instead: one for the field row and
            ' one for the sub-report row.
            If RowHierarchy_RowCount > 1 Then
                .WriteStartElement("TablixMembers")
                For i As Integer = 0 To RowHierarchy_RowCount - 1
                    .WriteElementString("TablixMember", "")
                Next
                If ReportRow.IncludesSubreport.GetValueOrDefault AndAlso NonDrillthroughSubReportCount > 0 Then
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement() 'End TablixMember
                End If
                .WriteEndElement() 'End TablixMembers
            Else
                If ReportRow.IncludesSubreport.GetValueOrDefault AndAlso NonDrillthroughSubReportCount > 0 Then
                    .WriteStartElement("TablixMembers")
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement() 'End TablixMember
                    'Add Extra One For SubReport
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "After")
                    .WriteEndElement() 'End TablixMember
                    .WriteEndElement() 'End TablixMembers
                End If
            End If



            .WriteEndElement() 'End TablixMember
        End With
    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy_GrandTotals(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            ' Members for the Grand Totals label row and each grand-total field row. With
            ' RowHierarchy_RowCount 0 the body writes only the label row, and this loop writes
            ' exactly one member.
            If ReportRow.PaperHasGrandTotals.GetValueOrDefault Then

                For i As Integer = 0 To RowHierarchy_RowCount  'x2 Because 1 row for field, 1 for each subtotal

                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepWithGroup", "Before")
                    .WriteElementString("KeepTogether", "true")


                    .WriteEndElement()
                Next
            End If
        End With
    End Sub
    Protected Overridable Sub WriteTablixRowHierarchy_LastPageNotes(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            ' Pairs with the notes row written last in the body under the same
            ' IncludeLastPageNotes test.
            If IncludeLastPageNotes Then
                .WriteStartElement("TablixMember")
                .WriteElementString("KeepWithGroup", "Before")
                .WriteElementString("KeepTogether", "true")
                .WriteEndElement() 'End TablixMember
            End If
        End With
    End Sub


    Public Overridable Sub WriteTablixDataRegion(xmlTablixWriter As System.Xml.XmlWriter, ReportWidth As Single)

        ' PaperIndent replaces the default indent before any width is computed, because the indent
        ' takes part in the column-fit calculation.
        If ReportRow.PaperIndent.HasValue Then
            LeftIndentSize = ReportRow.PaperIndent.GetValueOrDefault
        End If
        ' The column count must be known before the body and hierarchies are written. Calculating
        ' it also decides ShouldWriteEmptyColumn.
        ColumnHierarchy_ColumnCount = CalculateTablixHierarchy_ColumnHierarchy(ReportWidth)

        With xmlTablixWriter
            .WriteStartElement("Tablix")
            .WriteAttributeString("Name", "Tablix" & GetRDLSuffix)
            ' Body first: it fills ColumnWidthList, FieldRowCount and RowHierarchy_RowCount, which
            ' the row hierarchy reads to emit a matching number of members.
            WriteTablixBody(xmlTablixWriter)
            WriteTablixColumnHierarchy(xmlTablixWriter)
            WriteTablixRowHierarchy(xmlTablixWriter)
            .WriteElementString("RepeatColumnHeaders", "true") 'Must be true
            .WriteElementString("FixedColumnHeaders", "true")
            .WriteElementString("FixedRowHeaders", "true")
            ' Shown when the data set returns no rows; a report named Sales gives The 'Sales'
            ' report has no data.
            Dim noRowsMessage As String = Report.ReportRow.ReportName

            .WriteElementString("NoRowsMessage", "The '" & noRowsMessage & "' report has no data")
            ' The feature colour applies only when feature settings are in use for this load
            ' context. It is passed as an ARGB integer to FormatColourForRDL.
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                If CCCRDLFeatures.DefaultMessageForeColour.HasValue Then
                    xmlTablixWriter.WriteStartElement("Style")
                    xmlTablixWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultMessageForeColour.Value.ToArgb))
                    xmlTablixWriter.WriteEndElement() 'End Style
                End If
            End If
            WriteDataSetNameElement(xmlTablixWriter)
            ' Height and width are fixed literals. They are not taken from the accumulated
            ' sngHeightSoFar or sngWidthSoFar.
            WriteHeightElement(xmlTablixWriter, "2.3398cm")
            ' Top is written only for a positive TopLocation; otherwise the element is left out.
            If TopLocation > 0 Then
                .WriteElementString("Top", CCCRDLLibrary.FormatMeasurementForRDL(TopLocation))
            End If
            WriteWidthElement(xmlTablixWriter, "26.5cm")
            WriteZIndexElement(xmlTablixWriter, 2)

            .WriteEndElement() 'End Tablix
            .Flush()
        End With
    End Sub


    ''' <summary>
    ''' Convenience overload that takes the block's XmlWriter and hands the work to the overridable
    ''' overload.
    ''' </summary>
    Public Sub WriteTablixDataRegion(xmlblock As CCCRDLLibrary.XMLBlock, ReportWidth As Single)
        Dim XMLTxtWriter As System.Xml.XmlWriter
        XMLTxtWriter = xmlblock.XmlWriter
        WriteTablixDataRegion(XMLTxtWriter, ReportWidth)
    End Sub

    ''' <summary>
    ''' All simple Tablix property elements pass through this one overridable hook, so a derived
    ''' writer can change or suppress any of them in one place.
    ''' </summary>
    Protected Overridable Sub WriteTablixElementString(xmlWriter As System.Xml.XmlWriter, ElementName As String, ElementValue As String)
        xmlWriter.WriteElementString(ElementName, ElementValue)
    End Sub

    Protected Overridable Sub WriteDataSetNameElement(xmlWriter As System.Xml.XmlWriter)
        WriteTablixElementString(xmlWriter, "DataSetName", GetDataSetName(False))
    End Sub
    Protected Overridable Sub WriteHeightElement(xmlWriter As System.Xml.XmlWriter, Height As String)
        WriteTablixElementString(xmlWriter, "Height", Height)
    End Sub
    Protected Overridable Sub WriteWidthElement(xmlWriter As System.Xml.XmlWriter, Width As String)
        WriteTablixElementString(xmlWriter, "Width", Width)
    End Sub
    Protected Overridable Sub WriteZIndexElement(xmlWriter As System.Xml.XmlWriter, ZIndex As Integer)
        WriteTablixElementString(xmlWriter, "ZIndex", ZIndex.ToString)
    End Sub

    Protected Function WriteTablixColumn(xmlWriter As System.Xml.XmlWriter,
                                ReportViewColumn As FENSALIX_DataView_ColumnRow,
                                ReportColumn As FENSALIX_Report_ColumnRow, ColumnIndentSize As Decimal) As Single
        Return WriteTablixColumn(xmlWriter, ReportViewColumn, ReportColumn, ColumnIndentSize, False)
    End Function
    ''' <summary>
    ''' Returns the width it wrote so the caller can keep a running total. A positive indent,
    ''' already in width units, is added to the measured width: 100 with an indent of 28.57 writes
    ''' and returns 128.57.
    ''' </summary>
    Protected Overridable Function WriteTablixColumn(xmlWriter As System.Xml.XmlWriter,
                                ReportViewColumn As FENSALIX_DataView_ColumnRow,
                                ReportColumn As FENSALIX_Report_ColumnRow, ColumnIndentSize As Decimal, IsLableCell As Boolean) As Single
        Dim ColumnWidth As Single = 0

        xmlWriter.WriteStartElement("TablixColumn")
        With xmlWriter
            ColumnWidth = GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, ReportViewColumn, IsLableCell)

            If ColumnIndentSize > 0 Then
                ColumnWidth += CSng(ColumnIndentSize)
            End If

            .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(ColumnWidth))
            .WriteEndElement() 'End TablixColumn
        End With
        Return ColumnWidth
    End Function

    ''' <summary>
    ''' Columns are written before rows because column writing fills ColumnWidthList, which the
    ''' label, group heading and total rows read.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody(xmlWriter As System.Xml.XmlWriter)
        xmlWriter.WriteStartElement("TablixBody")
        xmlWriter.WriteStartElement("TablixColumns")
        With xmlWriter
            WriteTablixBody_TablixColumns(xmlWriter)
            .WriteEndElement()
            .WriteStartElement("TablixRows")
            WriteTablixBody_TablixRows(xmlWriter)
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub AddTablixBodyColumn(xmlWriter As System.Xml.XmlWriter, ColumnWidth As Single)
        'Code in Derived Class
    End Sub


    Protected Overridable Sub WriteTablixBody_TablixColumns(xmlWriter As System.Xml.XmlWriter)


        Dim intItemCounter As Integer = 0

        Dim bolFirstIndentItem As New Boolean?
        Dim decCurrentIndent As Decimal = 0
        Dim sngColumnWidth As Single = 0
        Dim sngTotalColumnWidth As Single = 0
        ' Both lists are recreated on each call, so they reflect the last body written. Entries
        ' are Object arrays of width, running total and the two column rows. The total-header list
        ' swaps the two column rows, so indexes 2 and 3 mean different things in the two lists.
        ColumnWidthList = New ArrayList
        If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
            ColumnWidthListTotalHeader = New ArrayList
        End If
        For Each rowDataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered 'DataView

            ' Stops once ColumnHierarchy_ColumnCount columns are written, so the column count
            ' matches the hierarchy even when more columns would qualify.
            If intItemCounter > ColumnHierarchy_ColumnCount - 1 Then Exit For

            Dim rowReportColumn As FENSALIX_Report_ColumnRow =
                Report.Columns.FindByCaption(rowDataViewColumn.Caption)


            ' With headings on, group heading columns get no body column.
            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 AndAlso
                    rowReportColumn.ReportHeadingLevel.HasValue Then
                'Heading Column
            Else
                ' The indent goes to the first written non-heading column whose measured width
                ' is positive. bolFirstIndentItem is Nothing until then, True for that column
                ' and False afterwards.
                If Not bolFirstIndentItem.HasValue AndAlso
                    rowDataViewColumn.IsVisible.GetValueOrDefault AndAlso
                    Not rowReportColumn.IsHidden.GetValueOrDefault AndAlso
                    rowReportColumn.FieldWidth.GetValueOrDefault > 0 AndAlso
                    GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn, rowDataViewColumn, False) > 0 Then
                    bolFirstIndentItem = True
                End If

                If bolFirstIndentItem.HasValue AndAlso bolFirstIndentItem.Value = True Then
                    ' The indent is LeftIndentSize times the group count, converted with
                    ' CMToPointRate. An indent of 0.5 with two groups gives 0.5 × 2 × 28.571 ≈
                    ' 28.57, added only to the first written column.
                    decCurrentIndent = LeftIndentSize * TableGroupCount * CMToPointRate

                    bolFirstIndentItem = False
                Else
                    decCurrentIndent = 0
                End If

                'Only Counts Visble Columns
                If rowDataViewColumn.IsVisible.GetValueOrDefault Then
                    If Not rowReportColumn.IsHidden.GetValueOrDefault Then
                        If rowReportColumn.FieldWidth.GetValueOrDefault > 0 Then
                            sngColumnWidth = WriteTablixColumn(xmlWriter, rowDataViewColumn, rowReportColumn, decCurrentIndent)
                            sngTotalColumnWidth += sngColumnWidth
                            ColumnWidthList.Add(New Object() {sngColumnWidth, sngTotalColumnWidth, rowReportColumn, rowDataViewColumn})
                            If (ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings) Then
                                ColumnWidthListTotalHeader.Add(New Object() {sngColumnWidth, sngTotalColumnWidth, rowDataViewColumn, rowReportColumn})
                            End If
                            intItemCounter += 1
                        End If
                    End If
                End If

            End If

        Next

        ' The filler column takes the width left over: ReportWidth 600 with 500 of columns gives
        ' 100. If the columns already exceed the report width, it gets 0.
        If ShouldWriteEmptyColumn Then
            With xmlWriter
                .WriteStartElement("TablixColumn")

                If ReportWidth < sngTotalColumnWidth Then
                    .WriteElementString("Width", "0")
                Else
                    .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(ReportWidth - sngTotalColumnWidth))
                End If

                .WriteEndElement() 'End TablixColumn
            End With
        End If
        ' With no column written, the whole report width is reported instead of zero.
        If intItemCounter = 0 Then
            sngWidthSoFar = ReportWidth
        Else
            sngWidthSoFar = sngTotalColumnWidth
        End If

    End Sub

    Protected Overridable Sub WriteTablixBody_TablixRows(xmlWriter As System.Xml.XmlWriter)
        ' The collapsible layout with repeated labels first writes a set of total-header label
        ' rows, paired with the leading members in WriteTablixRowHierarchy.
        If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault AndAlso
                ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso
                TableGroupCount > 0 AndAlso GetNonGroupHeadingColumnsCount() > 0 Then
            WriteTablixBody_TablixRows_LabelRows(xmlWriter, True)
        End If


        'Need To Pass Column so that we can hid label row but still see data
        'Also needs to able to set it in table.
        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 AndAlso
                ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault Then
            ' With repeated labels the group heading rows come before the label rows. Otherwise
            ' the labels and the optional line row come first and the heading rows follow.
            WriteTablixBody_TablixRows_GroupHeadingRow(xmlWriter)
            If GetNonGroupHeadingColumnsCount() > 0 Then
                WriteTablixBody_TablixRows_LabelRows(xmlWriter, False)
            End If
        Else
            If GetNonGroupHeadingColumnsCount() > 0 Then
                WriteTablixBody_TablixRows_LabelRows(xmlWriter, False)
            End If
            If PaperShowLine Then WriteTablixBody_TablixRows_OnCellLineRow(xmlWriter, "txtLabelLineRow")
            WriteTablixBody_TablixRows_GroupHeadingRow(xmlWriter)
        End If

        ' Computed only after the label rows, since the label pass sets FieldRowCount; the field,
        ' subtotal and grand-total rows below all size themselves from it.
        RowHierarchy_RowCount = GroupRowCount + FieldRowCount
        If GetNonGroupHeadingColumnsCount() > 0 Then
            WriteTablixBody_TablixRows_FieldRow(xmlWriter)
        End If
        ' Writes nothing unless the report includes a non-drillthrough sub-report.
        WriteTablixBody_TablixRows_SubReportRow(xmlWriter)
        ' Without detail columns there are no subtotal field rows. Either the subtotal label rows
        ' or a plain heading space row is written instead.
        If GetNonGroupHeadingColumnsCount() > 0 Then
            WriteTablixBody_TablixRows_SubTotalRows(xmlWriter)
        Else
            If ShouldAddSubTotalLabelRow() = True Then
                WriteTablixBody_TablixRows_SubTotalLableRow(xmlWriter)
            Else
                WriteTablixBody_TablixRows_HeadingSpaceRow(xmlWriter, "txtHeadingSpaceLevel", "")
            End If
        End If
        If ReportRow.PaperHasGrandTotals.GetValueOrDefault Then
            ' With grand totals on, the label row is always written and the field rows only when a
            ' record has at least one row. This keeps the grand-total row count at
            ' RowHierarchy_RowCount + 1, as the hierarchy expects.
            WriteTablixBody_TablixRows_Totals_LableRow(xmlWriter, "txtGrandTotals", "Grand Totals", 0, Nothing)
            If RowHierarchy_RowCount > 0 Then
                WriteTablixBody_TablixRows_GrandTotals_FieldRow(xmlWriter)
            End If
        End If

        ' Notes row last, matching the final member in the row hierarchy.
        If IncludeLastPageNotes Then
            WriteTablixBody_TablixRows_FooterNotesRow(xmlWriter, "txtLastPageNotes", LastPageNotes, 0)
        End If
    End Sub

    ''' <summary>
    ''' Label rows are written as non-field rows, so captions become the cell values and
    ''' FieldRowCount is updated.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_LabelRows(xmlWriter As System.Xml.XmlWriter, IsTotalHeader As Boolean)
        WriteTablixBody_TablixRows_Row(xmlWriter, False, IsTotalHeader)
    End Sub

    ''' <summary>
    ''' Counts how many body columns, taken from the left, are needed to reach the given width,
    ''' using the running totals at index 1 of each entry. Running totals 100, 250 and 400 with a
    ''' width of 200 read 100, then 250, and return 2. If the width is never reached, the count of
    ''' all columns is returned.
    ''' </summary>
    Protected Function FindColumnSpanFromColumnWidthList(MainTablixWidthNotIncludingBlankColumn As Single, ColumnWidthList As ArrayList) As Integer
        ' Rejects a Nothing list, a width that is not positive and an empty list before the search
        ' starts.
        FENSALIXCheck.CheckNotNothing(ColumnWidthList, "ColumnWidthList")
        FENSALIXCheck.CheckCondition(MainTablixWidthNotIncludingBlankColumn > 0, "MainTablixWidthNotincludingBlankColumn must be at least 0")
        FENSALIXCheck.CheckCondition(ColumnWidthList.Count > 0, "There are no columns")
        Dim intColumnSpan As Integer = 0
        Dim SubTablixWidthSoFar As Single = 0
        Do Until SubTablixWidthSoFar >= MainTablixWidthNotIncludingBlankColumn OrElse intColumnSpan >= ColumnWidthList.Count
            SubTablixWidthSoFar = CType(CType(ColumnWidthList(intColumnSpan), Object())(1), Single)
            intColumnSpan += 1
        Loop
        ' The loop stops at the list count, so this branch only guards against a count above it.
        If intColumnSpan > ColumnWidthList.Count Then
            Return ColumnWidthList.Count
        Else
            Return intColumnSpan
        End If
    End Function

    ''' <summary>
    ''' Returns how far the last spanned column overshoots the width. Running totals 100, 250 and
    ''' 400 with a width of 200 give a span of 2, so the second total, 250, is read and 50 is
    ''' returned. A total below the width returns 0.
    ''' </summary>
    Protected Function FindSubTablixFinalColumnSize(MainTablixWidthNotincludingBlankColumn As Single, ColumnWidthList As ArrayList) As Single
        Dim intColumnSpan As Integer = FindColumnSpanFromColumnWidthList(MainTablixWidthNotincludingBlankColumn, ColumnWidthList)
        If intColumnSpan > 0 Then
            intColumnSpan -= 1
        End If
        Dim FinalColumnTotal As Single

        ' The running total is rounded to four decimals before the comparison.
        FinalColumnTotal = CSng(Math.Round(CType(CType(ColumnWidthList(intColumnSpan), Object())(1), Single), 4))

        If FinalColumnTotal < MainTablixWidthNotincludingBlankColumn Then
            Return 0
        Else
            Return FinalColumnTotal - MainTablixWidthNotincludingBlankColumn
        End If

    End Function

    Protected Overridable Sub WriteTablixBody_TablixRows_GroupHeadingRow(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso TableGroupCount > 0 Then

                ' One row of height 25 per group level, 1 to TableGroupCount, each holding a
                ' nested group tablix built for that level.
                For i As Integer = 1 To TableGroupCount

                    .WriteStartElement("TablixRow")
                    .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25))

                    .WriteStartElement("TablixCells")
                    .WriteStartElement("TablixCell")
                    .WriteStartElement("CellContents")

                    ' The nested writer gets this writer's suffix, load context, column widths and
                    ' collapsible override, so its names and column layout line up with this
                    ' table's.
                    Dim GroupTablix As CCCRDLCTablix_GroupTablix = FENSALIXObjectFactory.CreateObject(Of CCCRDLCTablix_GroupTablix)()
                    With GroupTablix
                        .RDLSuffix = RDLSuffix
                        .LoadInDashboard = LoadInDashboard
                        .ParentColumnWidthList = ColumnWidthList
                        .UseCollapsibleHeadingsOverride = UseCollapsibleHeadingsOverride
                        .InitialiseGroupTablix(Report, ViewForReport, ViewForReportDataSource, TableGroupCount, DefaultFontName, CCCbaseRDL.DefaultFontSize, ReportWidth, ColumnFormatExpressions, i, ReportWidth)
                        .WriteTablixDataRegion(xmlWriter, ReportWidth)
                    End With
                    ' The nested tablix's accumulated height is added to this writer's total; the
                    ' fixed height written for the row itself is not added.
                    sngHeightSoFar += GroupTablix.sngHeightSoFar

                    Dim intColSpan As Integer = 1
                    Dim strGroupCounter As String = CStr(i)
                    ' Ordinary layout: the heading cell spans every column, filler included.
                    ' Collapsible layout: it spans only the columns needed to cover the nested
                    ' tablix's width, and the remaining columns get per-column total cells for
                    ' this level.
                    If Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                        If ShouldWriteEmptyColumn Then
                            .WriteElementString("ColSpan", (ColumnHierarchy_ColumnCount + 1).ToString)
                        Else
                            .WriteElementString("ColSpan", ColumnHierarchy_ColumnCount.ToString)
                        End If
                    Else
                        'In Select from the Colum width List,No need for + 1. Helps to not look at 1 to common.
                        intColSpan = FindColumnSpanFromColumnWidthList(GroupTablix.MainTablixWidthNotIncludingBlankColumn.GetValueOrDefault, ColumnWidthList)
                        .WriteElementString("ColSpan", CStr(intColSpan))
                    End If
                    .WriteEndElement() 'End CellContents
                    .WriteEndElement() 'End TablixCell

                    ' Cell count per row: the spanning cell, ColSpan - 1 empty placeholders, then
                    ' one cell per remaining column. With the filler the last loop runs one index
                    ' further, so the row has ColumnHierarchy_ColumnCount + 1 cells; without it,
                    ' ColumnHierarchy_ColumnCount.
                    If ShouldWriteEmptyColumn Then

                        If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                            For intCellIndex As Integer = 1 To intColSpan - 1
                                .WriteElementString("TablixCell", "")
                            Next

                            ' Index intCellIndex in ColumnWidthList is the body column at that
                            ' position, because the heading cell covers indexes 0 to intColSpan -
                            ' 1. Past the end of the list, at the filler position, an empty or
                            ' label cell is written instead.
                            For intCellIndex As Integer = intColSpan To ColumnHierarchy_ColumnCount
                                Dim rowReportColumn As FENSALIX_Report_ColumnRow = Nothing
                                Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = Nothing
                                If ColumnWidthList IsNot Nothing AndAlso intCellIndex < ColumnWidthList.Count Then
                                    Dim ColumnInfo As Object() = CType(ColumnWidthList(intCellIndex), Object())
                                    rowReportColumn = CType(ColumnInfo(2), FENSALIX_Report_ColumnRow)
                                    rowDataViewColumn = CType(ColumnInfo(3), FENSALIX_DataView_ColumnRow)
                                End If

                                If rowReportColumn IsNot Nothing Then
                                    ' The underline argument PaperShowLine AndAlso Not True is
                                    ' always False. The level i lets the total cell decide whether
                                    ' totals apply at this level.
                                    WriteTablixBody_TablixCell_GroupTotal(xmlWriter, False, String.Format("txt{0}Total{1}", strGroupCounter, rowDataViewColumn.DataViewColumnName), CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", "")), 1, 0, True, rowReportColumn, PaperShowLine AndAlso Not True, True,
                                                                                 i)
                                Else
                                    ' Only the deepest level's filler cell gets an underlined
                                    ' textbox, and only in the collapsible layout with a separator
                                    ' line and totals on headings.
                                    Dim PrintShowTotalSubTotalHeaderLabel As Boolean = PaperShowLine AndAlso ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso ReportRow.PaperShowTotalsOnHeading.HasValue AndAlso ReportRow.PaperShowTotalsOnHeading.Value > 0
                                    If PrintShowTotalSubTotalHeaderLabel AndAlso i = TableGroupCount Then
                                        WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", 1, 0, True, Nothing, PrintShowTotalSubTotalHeaderLabel, Nothing)
                                        TextBoxCount += 1
                                    Else
                                        .WriteStartElement("TablixCell")
                                        .WriteStartElement("CellContents")
                                        .WriteEndElement() 'End CellContents
                                        .WriteEndElement() 'End TablixCell
                                    End If

                                End If
                            Next
                        Else
                            ' Ordinary layout with filler: one spanning cell plus
                            ' ColumnHierarchy_ColumnCount placeholders, matching a ColSpan of the
                            ' count + 1.
                            For intCellIndex As Integer = 0 To ColumnHierarchy_ColumnCount - 1
                                .WriteElementString("TablixCell", "")
                            Next
                        End If


                    Else
                        If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                            For intCellIndex As Integer = 1 To intColSpan - 1
                                .WriteElementString("TablixCell", "")
                            Next

                            For intCellIndex As Integer = intColSpan To ColumnHierarchy_ColumnCount - 1
                                Dim rowReportColumn As FENSALIX_Report_ColumnRow = Nothing
                                Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = Nothing
                                If ColumnWidthList IsNot Nothing AndAlso intCellIndex < ColumnWidthList.Count Then
                                    Dim ColumnInfo As Object() = CType(ColumnWidthList(intCellIndex), Object())
                                    rowReportColumn = CType(ColumnInfo(2), FENSALIX_Report_ColumnRow)
                                    rowDataViewColumn = CType(ColumnInfo(3), FENSALIX_DataView_ColumnRow)
                                End If

                                If rowReportColumn IsNot Nothing Then
                                    WriteTablixBody_TablixCell_GroupTotal(xmlWriter, False, String.Format("txt{0}Total{1}", strGroupCounter, rowDataViewColumn.DataViewColumnName), CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", "")), 1, 0, True, rowReportColumn, PaperShowLine AndAlso Not True, True, i)
                                Else
                                    .WriteStartElement("TablixCell")
                                    .WriteStartElement("CellContents")
                                    .WriteEndElement() 'End CellContents
                                    .WriteEndElement() 'End TablixCell
                                End If
                            Next


                        Else
                            ' Without filler: count - 1 placeholders follow the cell that spans
                            ' count columns.
                            For intCellIndex As Integer = 0 To ColumnHierarchy_ColumnCount - 2
                                .WriteElementString("TablixCell", "")
                            Next
                        End If


                    End If
                    .WriteEndElement() 'End TablixCells
                    .WriteEndElement() 'End TablixRow

                Next
            End If
        End With
    End Sub


    Protected Sub WriteTablixBody_TablixRows_Row(xmlWriter As System.Xml.XmlWriter, IsFieldRow As Boolean, IsTotalHeader As Boolean)
        WriteTablixBody_TablixRows_Row(xmlWriter, IsFieldRow, Nothing, IsTotalHeader)
    End Sub

    ''' <summary>
    ''' Writes one logical row of labels, field values or totals for every visible column with
    ''' positive width. It wraps onto further TablixRows when the columns outnumber
    ''' ColumnHierarchy_ColumnCount. On the first row each column is one cell, and its width and
    ''' running width are recorded. Columns past the first row go on later rows, each spanning as
    ''' many first-row columns as its width needs.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_Row(xmlWriter As System.Xml.XmlWriter, IsFieldRow As Boolean, TotalRowPrefix As String, IsTotalHeader As Boolean)
        Dim intCellCounter As Integer = 0
        Dim sngCurrentColumnWidth As Single = 0
        Dim sngRunningColumnWidth As Single = 0
        Dim intItemCounter As Integer = 1
        Dim bolFirstRow As Boolean = True
        Dim RowWidthsAndColumnIndexList As New ArrayList
        ' Padding indent in the stored unit, not converted. The width added to the first column
        ' uses the converted value instead.
        Dim LeftIndent As Decimal = LeftIndentSize * TableGroupCount
        Dim IsGroundTotal As Boolean = False
        Dim bolFirstIndentColumn As New Boolean?


        ' The prefix Ground marks grand totals. Any other non-blank prefix, such as Sub_2_, marks
        ' a subtotal row.
        If Not FENSALIXBlankLibrary.IsBlank(TotalRowPrefix) Then
            If TotalRowPrefix.Equals("Ground") Then IsGroundTotal = True
        End If


        With xmlWriter
            ' Only visible view columns are iterated, so the later IsVisible test always passes.
            For Each rowDataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered.Where(
                            Function(row) row.IsVisible.GetValueOrDefault).ToArray
                Dim rowReportColumn As FENSALIX_Report_ColumnRow =
                    Report.Columns.FindByCaption(rowDataViewColumn.Caption)

                If rowReportColumn IsNot Nothing Then
                    If rowReportColumn.FieldWidth.GetValueOrDefault <= 0 Then
                        Continue For
                    End If
                End If
                Dim rowReportColumn2 As FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(rowDataViewColumn.Caption)
                ' A TablixRow is opened on the first column that follows a closed row. Each opened
                ' row adds 25 to the running height, whatever height GetHeightToApply writes.
                If bolFirstRow Then
                    .WriteStartElement("TablixRow")
                    .WriteElementString("Height", GetHeightToApply(IsFieldRow))
                    sngHeightSoFar += 25
                    .WriteStartElement("TablixCells")
                    bolFirstRow = False
                End If

                If rowDataViewColumn.IsVisible.GetValueOrDefault Then
                    If Not rowReportColumn2.IsHidden.GetValueOrDefault Then
                        If rowReportColumn2.FieldWidth.GetValueOrDefault > 0 Then
                            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                                        TableGroupCount > 0 Then
                                ' Heading columns are shown in the group heading rows, not in
                                ' these rows.
                                If rowReportColumn2.ReportHeadingLevel.HasValue Then
                                    Continue For
                                End If
                            End If
                            ' The first column with positive width carries the group indent in its
                            ' width, as in WriteTablixBody_TablixColumns, so row cell widths line
                            ' up with the column widths.
                            If Not bolFirstIndentColumn.HasValue AndAlso
                                    GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn2, rowDataViewColumn, False) > 0 Then
                                bolFirstIndentColumn = True
                            End If
                            ' Width for a non-label cell. The converted indent is then added for
                            ' the first indented column.
                            sngCurrentColumnWidth = GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn2, rowDataViewColumn)
                            If bolFirstIndentColumn.HasValue AndAlso bolFirstIndentColumn.Value = True Then sngCurrentColumnWidth += CSng(LeftIndentSize * TableGroupCount * CMToPointRate)
                            sngRunningColumnWidth += sngCurrentColumnWidth
                            ' While the first row is not full, each column becomes one cell. Its
                            ' width and running width are recorded so later wrapped rows can align
                            ' with it.
                            If RowWidthsAndColumnIndexList.Count < ColumnHierarchy_ColumnCount Then
                                RowWidthsAndColumnIndexList.Add(New Single() {sngCurrentColumnWidth, sngRunningColumnWidth})
                                ' Only the indented first column gets the padding indent; all
                                ' later cells on the first row get 0.
                                If bolFirstIndentColumn.HasValue AndAlso bolFirstIndentColumn.Value = True Then LeftIndent = LeftIndentSize * TableGroupCount Else LeftIndent = 0
                                If Not FENSALIXBlankLibrary.IsBlank(TotalRowPrefix) Then
                                    WriteTablixBody_TablixCell_GroupTotal(xmlWriter, IsGroundTotal,
                                                                        String.Format("txt{0}Total{1}", TotalRowPrefix, rowDataViewColumn.DataViewColumnName),
                                                                        CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", "")), 1, LeftIndent, IsFieldRow, rowReportColumn2, PaperShowLine AndAlso Not IsFieldRow, False)

                                Else
                                    If IsFieldRow Then
                                        WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, rowDataViewColumn.DataViewColumnName, GetFieldValueExpression(rowReportColumn2, rowDataViewColumn), 1, LeftIndent, IsFieldRow, rowReportColumn2, PaperShowLine AndAlso Not IsFieldRow, rowReportColumn2.ColumntoCopyFrom)
                                    Else
                                        WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, rowDataViewColumn.Caption, rowDataViewColumn.Caption, 1, LeftIndent, IsFieldRow, rowReportColumn2, False, rowReportColumn2.ColumntoCopyFrom)
                                    End If

                                End If
                                intCellCounter += 1
                            Else
                                ' Wrapped rows: the cell spans first-row columns from the current
                                ' position until their combined width exceeds this column's width,
                                ' or until the last recorded column. With first-row widths 100, 80
                                ' and 120, a 150-wide column at the row start spans two (100 + 80
                                ' = 180 > 150). A following 50-wide column then compares against
                                ' 120 and spans one.
                                Dim intSpan As Integer = 1
                                Dim PreviousItem As Single() = New Single(1) {}
                                If intCellCounter = 0 Then
                                    PreviousItem(0) = 0
                                    PreviousItem(1) = 0
                                Else
                                    ' Running width up to the previous cell, so ColumnWidthItem(1)
                                    ' - PreviousItem(1) is the combined width from the current
                                    ' position to column Js.
                                    PreviousItem = CType(RowWidthsAndColumnIndexList(intCellCounter - 1), Single())
                                End If
                                ' Js walks the recorded first-row columns from the current
                                ' position. Each column not enough to cover the width widens the
                                ' span by one.
                                For Js As Integer = intCellCounter To RowWidthsAndColumnIndexList.Count - 1
                                    Dim ColumnWidthItem As Single()
                                    ColumnWidthItem = CType(RowWidthsAndColumnIndexList(Js), Single())

                                    If sngCurrentColumnWidth < ColumnWidthItem(1) - PreviousItem(1) OrElse Js = RowWidthsAndColumnIndexList.Count - 1 Then
                                        ' intSpan equals intCellCounter + 1 only when the search
                                        ' began at position 0. So the group indent goes only to a
                                        ' cell that starts in the first position, and every other
                                        ' wrapped cell gets 0.
                                        If intCellCounter > 0 AndAlso (intSpan <> intCellCounter + 1) Then LeftIndent = 0 Else LeftIndent = LeftIndentSize * TableGroupCount
                                        ' The intial vallue from this rowReportColumn2 should be     LeftIndentSize * TableGroupCount and it should only be set 0 on for j - intCellCoutner = 1
                                        If Not FENSALIXBlankLibrary.IsBlank(TotalRowPrefix) Then
                                            WriteTablixBody_TablixCell_GroupTotal(xmlWriter, IsGroundTotal,
                                                                                  String.Format("txt{0}Total{1}", TotalRowPrefix, rowDataViewColumn.DataViewColumnName),
                                                                                  CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", "")), intSpan, LeftIndent, IsFieldRow, rowReportColumn2, PaperShowLine AndAlso Not IsFieldRow, False)

                                        Else
                                            If IsFieldRow Then
                                                WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, rowDataViewColumn.DataViewColumnName, GetFieldValueExpression(rowReportColumn2, rowDataViewColumn), intSpan, LeftIndent, IsFieldRow, rowReportColumn2, False, rowReportColumn2.ColumntoCopyFrom)
                                            Else
                                                WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, rowDataViewColumn.Caption, rowDataViewColumn.Caption, intSpan, LeftIndent, IsFieldRow, rowReportColumn2, False, rowReportColumn2.ColumntoCopyFrom)
                                            End If
                                        End If
                                        ' The counter moves past every column the cell covered,
                                        ' and Exit For ends the search once the cell is placed.
                                        intCellCounter += 1
                                        Exit For
                                    End If
                                    intCellCounter += 1
                                    intSpan += 1
                                Next
                            End If

                            ' After the first indented cell, no later column gets the indent.
                            If bolFirstIndentColumn.HasValue AndAlso bolFirstIndentColumn.Value = True Then bolFirstIndentColumn = False
                            ' A full row is closed: the filler cell is added when needed, the
                            ' counter resets to 0, and intItemCounter counts the new row, which
                            ' opens on the next column written.
                            If intCellCounter > ColumnHierarchy_ColumnCount - 1 Then
                                intCellCounter = 0
                                intItemCounter += 1
                                bolFirstRow = True

                                If ShouldWriteEmptyColumn Then
                                    Dim ColumnToCopyFrom As FENSALIX_Report_ColumnRow = Nothing
                                    If rowReportColumn2 IsNot Nothing AndAlso rowReportColumn2.ColumntoCopyFrom IsNot Nothing Then
                                        ColumnToCopyFrom = rowReportColumn2.ColumntoCopyFrom
                                    End If

                                    ' The filler cell inherits the copy-from formatting of the
                                    ' last column placed, when it has one.
                                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", 1, 0, IsFieldRow, Nothing, False, ColumnToCopyFrom)

                                    TextBoxCount += 1
                                End If

                                .WriteEndElement() 'End TablixCells
                                .WriteEndElement() 'End TablixRow
                            End If
                        End If

                    End If
                End If
            Next
        End With
        ' intItemCounter starts at 1 and rises each time a row closes, so when the last row closed
        ' exactly it is one too high. Three columns with a count of 3 close one row and reach 2;
        ' this step brings it back to 1.
        If intCellCounter = 0 Then
            intItemCounter -= 1
        End If

        ' A partly filled last row is padded with empty textboxes up to
        ' ColumnHierarchy_ColumnCount cells, plus the filler cell, before it is closed. Every row
        ' therefore has the full cell count.
        If intCellCounter > 0 AndAlso intCellCounter <= ColumnHierarchy_ColumnCount - 1 Then
            With xmlWriter
                For i As Integer = intCellCounter To ColumnHierarchy_ColumnCount - 1
                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", 1, 0, IsFieldRow, Nothing, False, Nothing)
                    TextBoxCount += 1
                Next

                If ShouldWriteEmptyColumn Then
                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", 1, 0, IsFieldRow, Nothing, False, Nothing)
                    TextBoxCount += 1
                End If

                .WriteEndElement() 'End TablixCells
                .WriteEndElement() 'End TablixRow
            End With
        End If
        ' Only label passes set FieldRowCount. Field and total passes reuse the same wrapping and
        ' produce the same number of rows.
        If Not IsFieldRow Then
            FieldRowCount = intItemCounter
        End If
    End Sub

    ''' <summary>
    ''' With headings, groups, repeated labels and separator lines, a line row goes right before the
    ''' field rows. In the other layouts the line row is written among the label rows instead.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_FieldRow(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                TableGroupCount > 0 Then
            If ReportRow.PaperRepeatLabelsOnAllHeadings.GetValueOrDefault AndAlso PaperShowLine Then
                WriteTablixBody_TablixRows_OnCellLineRow(xmlWriter, "txtLabelLineRow")
            End If
        End If
        WriteTablixBody_TablixRows_Row(xmlWriter, True, False)

    End Sub

    ''' <summary>
    ''' Single full-width row holding the notes text, with a border when separator lines are on.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_FooterNotesRow(xmlWriter As System.Xml.XmlWriter, TextBoxName As String, ExpressionValue As String, LeftIndent As Single)
        WriteTablixBody_TablixRows_OneCellRow(xmlWriter, TextBoxName, ExpressionValue, LeftIndent, False, False, PaperShowLine)
    End Sub

    ''' <summary>
    ''' Single full-width bold row, such as Grand Totals or a subtotal heading. IsTopBorder True
    ''' puts the line above it, and the copy-from column supplies underline, italic, colour and
    ''' background.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_Totals_LableRow(xmlWriter As System.Xml.XmlWriter,
                    TextBoxName As String,
                    ExpressionValue As String, LeftIndent As Single,
                     rowReportColumnToCopy As FENSALIX_Report_ColumnRow)
        WriteTablixBody_TablixRows_OneCellRow(xmlWriter, TextBoxName, ExpressionValue, LeftIndent, True, False, PaperShowLine, True, rowReportColumnToCopy)
    End Sub

    ''' <summary>
    ''' Written only for a positive heading space; the row height is then taken from that space.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_HeadingSpaceRow(xmlWriter As System.Xml.XmlWriter,
                                        TextBoxName As String,
                                        ExpressionValue As String)
        If ReportRow.PaperHeadingSpace.HasValue AndAlso ReportRow.PaperHeadingSpace > 0 Then
            WriteTablixBody_TablixRows_OneCellRow(xmlWriter, TextBoxName, ExpressionValue, 0, False, True, False)
        End If
    End Sub
    ''' <summary>
    ''' Written when separator lines are on or a heading space is set. The border is drawn only with
    ''' lines on and no sub-report, and IsTopBorder chooses above or below.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_HeadingSpaceLineRow(xmlWriter As System.Xml.XmlWriter,
                                                            TextBoxName As String,
                                                            ExpressionValue As String,
                                                            IsTopBorder As Boolean)
        If PaperShowLine OrElse (ReportRow.PaperHeadingSpace.HasValue AndAlso ReportRow.PaperHeadingSpace > 0) Then
            WriteTablixBody_TablixRows_OneCellRow(xmlWriter, TextBoxName, ExpressionValue, 0, False, True, PaperShowLine AndAlso Not ReportRow.IncludesSubreport.GetValueOrDefault, IsTopBorder, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Defaults to a top border and no copy-from column.
    ''' </summary>
    Protected Sub WriteTablixBody_TablixRows_OneCellRow(xmlWriter As System.Xml.XmlWriter,
                                TextBoxName As String,
                                ExpressionValue As String,
                                            LeftIndent As Single,
                                 IsFontWeightBold As Boolean, IncludeHeadingSpaceRow As Boolean, ShouldShowTextboxLine As Boolean)
        WriteTablixBody_TablixRows_OneCellRow(xmlWriter, TextBoxName, ExpressionValue, LeftIndent, IsFontWeightBold, IncludeHeadingSpaceRow, ShouldShowTextboxLine, True, Nothing)
    End Sub

    ''' <summary>
    ''' Writes a TablixRow whose first cell holds one textbox spanning every column, filler
    ''' included. Empty cells follow for the covered positions, so the row still has the full cell
    ''' count.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_OneCellRow(xmlWriter As System.Xml.XmlWriter,
                                        TextBoxName As String,
                                        ExpressionValue As String,
                                        LeftIndent As Single,
                                         IsFontWeightBold As Boolean,
                                         IncludeHeadingSpaceRow As Boolean,
                                         ShouldShowTextboxLine As Boolean,
                                         IsTopBorder As Boolean,
                                          rowReportColumnToCopy As FENSALIX_Report_ColumnRow)

        With xmlWriter
            Dim bolIsUnderLine As Boolean = Nothing
            Dim bolIsItalic As Boolean = Nothing


            .WriteStartElement("TablixRow")

            ' Spacer rows take their height from PaperHeadingSpace, or 0.07938 when no positive
            ' space is set, and add that size times 40 to the running height. Other rows are 25
            ' high and add 25. A space of 0.5 adds 20.
            If IncludeHeadingSpaceRow Then
                Dim sngPrintSize As Single = 0.07938
                If ReportRow.PaperHeadingSpace.HasValue AndAlso ReportRow.PaperHeadingSpace > 0 Then
                    sngPrintSize = CSng(ReportRow.PaperHeadingSpace)
                End If
                .WriteElementString("Height", CCCRDLLibrary.FormatSizeToCMForRDL(sngPrintSize))

                sngHeightSoFar += sngPrintSize * 40
            Else
                .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25))
                sngHeightSoFar += 25

            End If
            .WriteStartElement("TablixCells")
            .WriteStartElement("TablixCell")
            .WriteStartElement("CellContents")

            .WriteStartElement("Textbox")
            .WriteAttributeString("Name", TextBoxName & GetRDLSuffix)
            .WriteElementString("CanGrow", "true")
            .WriteElementString("KeepTogether", "true")
            .WriteStartElement("Paragraphs")
            .WriteStartElement("Paragraph")
            .WriteStartElement("TextRuns")
            .WriteStartElement("TextRun")
            .WriteElementString("Value", ExpressionValue)
            .WriteStartElement("Style")
            .WriteElementString("FontFamily", DefaultFontName)
            .WriteElementString("FontWeight", CCCRDLLibrary.FormatFontWeightForRDL(IsFontWeightBold))
            .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(DefaultFontSize)))

            bolIsUnderLine = False
            ' Underline, italic, font colour and background come only from the copy-from column.
            ' Without one, the text is plain and no Color or BackgroundColor element is written.
            If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextIsUnderline.HasValue Then
                bolIsUnderLine = CBool(rowReportColumnToCopy.TextIsUnderline)
            End If
            .WriteElementString("TextDecoration", CCCRDLLibrary.FormatTextDecorationForRDL(bolIsUnderLine))

            bolIsItalic = False
            If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextIsItalic.HasValue Then
                bolIsItalic = CBool(rowReportColumnToCopy.TextIsItalic)
            End If
            .WriteElementString("FontStyle", CCCRDLLibrary.FormatFontStyleForRDL(bolIsItalic))

            If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextFontColour.HasValue Then
                .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CInt(rowReportColumnToCopy.TextFontColour)))
            End If

            .WriteEndElement() 'End Style
            .WriteEndElement() 'End TextRun
            .WriteEndElement() 'End TextRuns
            .WriteStartElement("Style")
            .WriteElementString("TextAlign", CCCRDLLibrary.FormatTextAlignForRDL(TextAlign.Left))
            .WriteEndElement() 'End Style
            ' LeftIndent is written only when positive.
            If LeftIndent > 0 Then
                .WriteElementString("LeftIndent", CCCRDLLibrary.FormatSizeToCMForRDL(LeftIndent))
            End If
            .WriteEndElement() 'End Paragraph
            .WriteEndElement() 'End Paragraphs

            .WriteStartElement("Style")
            If ShouldShowTextboxLine Then
                If IsTopBorder Then
                    .WriteStartElement("TopBorder")
                Else
                    .WriteStartElement("BottomBorder")
                End If
                .WriteElementString("Style", "Solid")
                .WriteElementString("Width", "1pt")
                .WriteElementString("Color", "Black")
                .WriteEndElement() 'End Border
            End If
            If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextBackColour.HasValue Then
                .WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CInt(rowReportColumnToCopy.TextBackColour)))
            End If

            CCCRDLLibrary.WritePaddingSection(xmlWriter, 3)
            .WriteEndElement() 'End Style
            .WriteEndElement() 'End Textbox

            If ShouldWriteEmptyColumn Then
                .WriteElementString("ColSpan", (ColumnHierarchy_ColumnCount + 1).ToString)
            Else
                .WriteElementString("ColSpan", ColumnHierarchy_ColumnCount.ToString)
            End If

            .WriteEndElement() 'End CellContents
            .WriteEndElement() 'End TablixCell


            ' Placeholders: ColumnHierarchy_ColumnCount - 1, plus one for the filler. With 4
            ' columns and a filler the row has 1 + 4 = 5 cells.
            Dim iTo As Integer = ColumnHierarchy_ColumnCount - 1
            If ShouldWriteEmptyColumn Then
                iTo += 1
            End If

            For i As Integer = 1 To iTo
                .WriteStartElement("TablixCell")
                .WriteEndElement()
            Next

            .WriteEndElement() 'End TablixCells
            .WriteEndElement() 'End TablixRow
        End With


    End Sub

    Protected Overridable Sub WriteTablixBody_TablixRows_OnCellLineRow(xmlWriter As System.Xml.XmlWriter, TextBoxName As String)
        With xmlWriter
            .WriteStartElement("TablixRow")
            .WriteElementString("Height", CCCRDLLibrary.FormatSizeToCMForRDL(0.07938))
            ' Thin full-width row whose only content is a top border, drawn as the separator line.
            ' It adds 3.1752 to the running height, equal to 0.07938 × 40 as used for spacer rows.
            sngHeightSoFar += 3.1752
            .WriteStartElement("TablixCells")
            .WriteStartElement("TablixCell")
            .WriteStartElement("CellContents")

            .WriteStartElement("Textbox")
            .WriteAttributeString("Name", TextBoxName & GetRDLSuffix)
            .WriteElementString("CanGrow", "true")
            .WriteElementString("KeepTogether", "true")
            .WriteStartElement("Paragraphs")
            .WriteStartElement("Paragraph")
            .WriteStartElement("TextRuns")
            .WriteStartElement("TextRun")
            .WriteElementString("Value", "")
            .WriteStartElement("Style")
            .WriteElementString("FontFamily", DefaultFontName)
            .WriteElementString("FontWeight", CCCRDLLibrary.FormatFontWeightForRDL(False))
            .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(DefaultFontSize)))
            .WriteElementString("TextDecoration", CCCRDLLibrary.FormatTextDecorationForRDL(False))
            .WriteElementString("FontStyle", CCCRDLLibrary.FormatFontStyleForRDL(False))
            .WriteEndElement() 'End Style
            .WriteEndElement() 'End TextRun
            .WriteEndElement() 'End TextRuns
            .WriteStartElement("Style")
            .WriteElementString("TextAlign", CCCRDLLibrary.FormatTextAlignForRDL(TextAlign.Left))
            .WriteEndElement() 'End Style
            .WriteEndElement() 'End Paragraph
            .WriteEndElement() 'End Paragraphs

            .WriteStartElement("Style")
            .WriteStartElement("TopBorder")
            .WriteElementString("Style", "Solid")
            .WriteElementString("Width", "1pt")
            .WriteElementString("Color", "Black")
            .WriteEndElement() 'End TopBorder
            CCCRDLLibrary.WritePaddingSection(xmlWriter, 3)
            .WriteEndElement() 'End Style
            .WriteEndElement() 'End Textbox

            If ShouldWriteEmptyColumn Then
                .WriteElementString("ColSpan", (ColumnHierarchy_ColumnCount + 1).ToString)
            Else
                .WriteElementString("ColSpan", ColumnHierarchy_ColumnCount.ToString)
            End If
            .WriteEndElement() 'End CellContents
            .WriteEndElement() 'End TablixCell

            Dim iTo As Integer = ColumnHierarchy_ColumnCount - 1
            If ShouldWriteEmptyColumn Then
                iTo += 1
            End If

            For i As Integer = 1 To iTo
                .WriteStartElement("TablixCell")
                .WriteEndElement()
            Next

            .WriteEndElement() 'End TablixCells
            .WriteEndElement() 'End TablixRow
        End With

    End Sub

    ''' <summary>
    ''' Uses the prefix Ground, which names the cells txtGroundTotal plus the column name and marks
    ''' them as grand totals.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_GrandTotals_FieldRow(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHasGrandTotals.GetValueOrDefault Then
            '-Overload WriteTablixBody_TablixRows_FieldRow to use GraldTotal Prefix-
            WriteTablixBody_TablixRows_Row(xmlWriter, True, "Ground", False)
        End If
    End Sub
    ''' <summary>
    ''' A prefix such as Sub_2_ gives textbox names like txtSub_2_TotalAmount. The CustomSQL branch
    ''' of the total cell reads the level back from that name.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_HeadingTotals_FieldRow(xmlWriter As System.Xml.XmlWriter, TotalRowPrefix As String)
        WriteTablixBody_TablixRows_Row(xmlWriter, True, TotalRowPrefix, False)
    End Sub

    ''' <summary>
    ''' With headings, groups, the ordinary layout and a positive totals setting, each level from
    ''' the innermost outwards, down to level 1 and limited to the setting, gets three parts. These
    ''' are a label row, the subtotal field rows and a space or line row; then the method returns.
    ''' Every other headed case gets one heading space line row with a top border.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_SubTotalRows(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                TableGroupCount > 0 Then
            If Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                If ReportRow.PaperShowTotalsOnHeading.HasValue Then
                    If ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault > 0 Then
                        For intGroupCounter As Integer = TableGroupCount To 1 Step -1
                            If intGroupCounter <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault Then
                                Dim arrColumns = Report.Columns.SelectVisibleOrdered(ViewForReport, intGroupCounter, TableGroupCount)
                                If arrColumns.Length > 0 Then
                                    Dim ColumntoCopyFrom As FENSALIX_Report_ColumnRow = Nothing
                                    For Each ReportColumn As FENSALIX_Report_ColumnRow In arrColumns
                                        ' The last column at this level flagged
                                        ' CopyFormatToNextColumns supplies the label row's
                                        ' formatting.
                                        If ReportColumn.CopyFormatToNextColumns.GetValueOrDefault Then
                                            ColumntoCopyFrom = ReportColumn
                                        End If
                                    Next
                                    ' The actual group level names the rows and sets the indent,
                                    ' LeftIndentSize × level. The label value is the field
                                    ' expression FormatFieldValueString builds from
                                    ' GroupTotalHeadingLableLevel plus that level.
                                    Dim intActualGroupLevel As Integer = Report.Columns.GetActualGroupLevel(ViewForReport, intGroupCounter, TableGroupCount)
                                    WriteTablixBody_TablixRows_Totals_LableRow(xmlWriter, String.Format("txtSubTotalGroup{0}", intActualGroupLevel), CCCRDLLibrary.FormatFieldValueString(String.Format("GroupTotalHeadingLableLevel{0}", intActualGroupLevel)), CSng(LeftIndentSize * intActualGroupLevel), ColumntoCopyFrom)
                                    WriteTablixBody_TablixRows_HeadingTotals_FieldRow(xmlWriter, String.Format("Sub_{0}_", intActualGroupLevel))
                                    WriteTablixBody_TablixRows_HeadingSpaceLineRow(xmlWriter,
                                                                                   String.Format("txtHeadingSpaceLevel{0}", intActualGroupLevel),
                                                                                   "", False)
                                End If
                            End If
                        Next
                        Exit Sub
                    End If
                End If
            End If
            WriteTablixBody_TablixRows_HeadingSpaceLineRow(xmlWriter, "txtHeadingSpaceLevel", "", True)
        End If
    End Sub
    ''' <summary>
    ''' Used for reports without detail columns. The label and space rows are written per level with
    ''' no field rows, and levels are numbered by the loop counter directly.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_SubTotalLableRow(xmlWriter As System.Xml.XmlWriter)
        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                TableGroupCount > 0 Then
            If Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                If ReportRow.PaperShowTotalsOnHeading.HasValue Then
                    If ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault > 0 Then
                        For intGroupCounter As Integer = TableGroupCount To 1 Step -1
                            If intGroupCounter <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault Then
                                Dim arrColumns = Report.Columns.SelectVisibleOrdered(ViewForReport, intGroupCounter)
                                If arrColumns.Length > 0 Then
                                    Dim ColumntoCopyFrom As FENSALIX_Report_ColumnRow = Nothing
                                    For Each ReportColumn As FENSALIX_Report_ColumnRow In arrColumns
                                        If ReportColumn.CopyFormatToNextColumns.GetValueOrDefault Then
                                            ColumntoCopyFrom = ReportColumn
                                        End If
                                    Next
                                    WriteTablixBody_TablixRows_Totals_LableRow(xmlWriter, String.Format("txtSubTotalGroup{0}", intGroupCounter), CCCRDLLibrary.FormatFieldValueString(String.Format("GroupTotalHeadingLableLevel{0}", intGroupCounter)), CSng(LeftIndentSize * intGroupCounter), ColumntoCopyFrom)
                                    WriteTablixBody_TablixRows_HeadingSpaceLineRow(xmlWriter,
                                                                                   String.Format("txtHeadingSpaceLevel{0}", intGroupCounter),
                                                                                   "", False)

                                End If
                            End If
                        Next
                        Exit Sub
                    End If
                End If
            End If
            WriteTablixBody_TablixRows_HeadingSpaceLineRow(xmlWriter, "txtHeadingSpaceLevel", "", True)
        End If
    End Sub
    ''' <summary>
    ''' Embeds a sub-report tablix in one cell spanning every column. The nested writer gets the
    ''' column count and the counter so its layout matches, and its accumulated height is added to
    ''' this writer's total.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixRows_SubReportRow(xmlWriter As System.Xml.XmlWriter)
        With xmlWriter
            If ReportRow.IncludesSubreport.GetValueOrDefault AndAlso NonDrillthroughSubReportCount > 0 Then
                .WriteStartElement("TablixRow")
                .WriteStartElement("TablixCells")
                .WriteStartElement("TablixCell")
                .WriteStartElement("CellContents")
                Dim SubReport As CCCRDLCSubReport = FENSALIXObjectFactory.CreateObject(Of CCCRDLCSubReport)()
                With SubReport
                    .LoadInDashboard = LoadInDashboard
                    .InitialiseSubReport(Report, ViewForReport, ViewForReportDataSource, TableGroupCount, DefaultFontName, CCCbaseRDL.DefaultFontSize, ReportWidth, ColumnFormatExpressions, False, ColumnHierarchy_ColumnCount, SubReportCounter)

                    .WriteTablixDataRegion(xmlWriter, ReportWidth)
                End With

                sngHeightSoFar += SubReport.sngHeightSoFar
                If ShouldWriteEmptyColumn Then
                    .WriteElementString("ColSpan", (ColumnHierarchy_ColumnCount + 1).ToString)
                Else
                    .WriteElementString("ColSpan", ColumnHierarchy_ColumnCount.ToString)
                End If
                .WriteEndElement() 'End CellContents
                .WriteEndElement() 'End TablixCell
                ' With the filler, ColumnHierarchy_ColumnCount placeholders follow the cell
                ' spanning count + 1. Without it, count - 1 follow, and none for a single column.
                If ShouldWriteEmptyColumn Then
                    For i As Integer = 1 To ColumnHierarchy_ColumnCount
                        .WriteElementString("TablixCell", "")
                    Next
                ElseIf ColumnHierarchy_ColumnCount > 1 Then
                    For i As Integer = 1 To ColumnHierarchy_ColumnCount - 1
                        .WriteElementString("TablixCell", "")
                    Next
                End If
                .WriteEndElement() 'End TablixCells
                ' The row height is the sub-report's own accumulated height, written after its
                ' cells.
                .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(SubReport.sngHeightSoFar))
                .WriteEndElement() 'End TablixRow
            End If
        End With
    End Sub

    ''' <summary>
    ''' Defaults: not a heading cell, with conditional formatting on.
    ''' </summary>
    Protected Sub WriteTablixBody_TablixCell(xmlWriter As System.Xml.XmlWriter,
                        IsTotalHeader As Boolean,
                        TextBoxName As String,
                        ValueExpression As String,
                        ColSpan As Integer,
                        LeftIndent As Decimal,
                        IsFieldRow As Boolean,
                        ReportColumn As FENSALIX_Report_ColumnRow,
                        ShowUnderLine As Boolean, ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)
        WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, TextBoxName, ValueExpression, ColSpan, LeftIndent, IsFieldRow, False, ReportColumn, ShowUnderLine, True, ReportColumnToCopyFrom)
    End Sub


    ''' <summary>
    ''' Same as above, but the caller chooses whether conditional formatting applies.
    ''' </summary>
    Protected Sub WriteTablixBody_TablixCell(xmlWriter As System.Xml.XmlWriter,
                        IsTotalHeader As Boolean,
                        TextBoxName As String,
                        ValueExpression As String,
                        ColSpan As Integer,
                        LeftIndent As Decimal,
                        IsFieldRow As Boolean,
                        ReportColumn As FENSALIX_Report_ColumnRow,
                        ShowUnderLine As Boolean,
                        IncludeConditionalFormatting As Boolean,
                                        ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)

        WriteTablixBody_TablixCell(xmlWriter, IsTotalHeader, TextBoxName, ValueExpression, ColSpan, LeftIndent, IsFieldRow, False, ReportColumn, ShowUnderLine, IncludeConditionalFormatting, ReportColumnToCopyFrom)

    End Sub


    ''' <summary>
    ''' Passes level 0, which passes the level test for any unset or non-negative totals setting. In
    ''' rows written by WriteTablixBody_TablixRows_Row, whether a total appears therefore depends
    ''' only on the layout.
    ''' </summary>
    Protected Sub WriteTablixBody_TablixCell_GroupTotal(xmlWriter As System.Xml.XmlWriter,
                                                        IsGroundTotal As Boolean,
                                        TextBoxName As String,
                                        ValueExpression As String,
                                        ColSpan As Integer,
                                        LeftIndent As Decimal,
                                        IsFieldRow As Boolean,
                                        ReportColumn As FENSALIX_Report_ColumnRow,
                                        ShowUnderLine As Boolean,
                                        IsBeingShownAtTopOfReport As Boolean)

        WriteTablixBody_TablixCell_GroupTotal(xmlWriter, IsGroundTotal, TextBoxName, ValueExpression, ColSpan, LeftIndent, IsFieldRow, ReportColumn, ShowUnderLine, IsBeingShownAtTopOfReport, 0)

    End Sub


    ''' <summary>
    ''' Decides whether this cell shows a total, builds the aggregate expression and writes it
    ''' through WriteTablixBody_TablixCell, or writes an empty filler textbox in its place.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixCell_GroupTotal(xmlWriter As System.Xml.XmlWriter,
                                                                    IsGroundTotal As Boolean,
                                                        TextBoxName As String,
                                                        ValueExpression As String,
                                                        ColSpan As Integer,
                                                        LeftIndent As Decimal,
                                                        IsFieldRow As Boolean,
                                                        ReportColumn As FENSALIX_Report_ColumnRow,
                                                        ShowUnderLine As Boolean,
                                                        IsBeingShownAtTopOfReport As Boolean,
                                                        CurrentGroupLevel As Integer)


        Dim PrintTotalRow As Boolean = False
        Dim PrintTotalLineRow As Boolean = False

        ' Grand totals follow PaperHasGrandTotals. Cells in collapsible heading rows show totals
        ' only for levels up to PaperShowTotalsOnHeading, and draw the line only on the innermost
        ' level. Cells in body total rows show totals only in the ordinary layout.
        If IsGroundTotal Then
            PrintTotalRow = ReportRow.PaperHasGrandTotals.GetValueOrDefault
        Else
            If IsBeingShownAtTopOfReport Then
                PrintTotalRow = ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso CurrentGroupLevel <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault
                PrintTotalLineRow = PrintTotalRow AndAlso CurrentGroupLevel = TableGroupCount
            Else
                PrintTotalRow = Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso CurrentGroupLevel <= ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault
            End If
        End If


        Dim ColumnToCopyFrom As FENSALIX_Report_ColumnRow = Nothing

        ' The copy source is taken when the column either copies its format onward or already has
        ' a copy source. In both cases it is ReportColumn.ColumntoCopyFrom, which may be Nothing.
        If ReportColumn IsNot Nothing Then
            If ReportColumn.CopyFormatToNextColumns.GetValueOrDefault OrElse ReportColumn.ColumntoCopyFrom IsNot Nothing Then
                ColumnToCopyFrom = ReportColumn.ColumntoCopyFrom
            End If
        End If

        If PrintTotalRow Then
            Dim strValueExpression As String

            ' Aggregate type and custom text start from the column's total settings; percentage
            ' columns may replace them below.
            Dim AggregateType As AggregateFunction? = ReportColumn.ColumnTotalAggregationTypeID
            Dim CustomExpressionText As String = ReportColumn.ColumnTotalAggregationCustomExpressionText
            ' Sum or Average of a percentage column is replaced by a custom expression that
            ' divides the aggregated numerator by the aggregated denominator, built by
            ' GetReportColumnPercentRDL.
            If ReportColumn.ColumnExpressionType.GetValueOrDefault = ColumnType.Percentage Then
                '1 way is to get the value and resum it like sum or avg
                '2 Other to get value for numerator and denomitor resum them. then create new percentage but this is hard for avg as we do not no row count.
                '2. is preffered
                ' For now 1 is done 
                If AggregateType.GetValueOrDefault = AggregateFunction.Average OrElse AggregateType.GetValueOrDefault = AggregateFunction.Sum Then
                    AggregateType = AggregateFunction.Custom
                    CustomExpressionText = GetReportColumnPercentRDL(ReportColumn, True, False)
                End If

            End If


            ' An unset or None aggregation produces an empty filler textbox instead of a value.
            If AggregateType.HasValue AndAlso AggregateType.Value <> AggregateFunction.None Then
                If AggregateType.Value = AggregateFunction.Custom Then
                    ' Custom expressions get a leading = and have their field names rewritten for
                    ' this report.
                    strValueExpression = "=" & CCCRDLLibrary.ReplaceFieldNames(CustomExpressionText, Report)

                    WriteTablixBody_TablixCell(xmlWriter, False, TextBoxName, strValueExpression, ColSpan, LeftIndent,
                                        IsFieldRow, ReportColumn, PaperShowLine AndAlso (Not IsFieldRow OrElse PrintTotalLineRow), False, ColumnToCopyFrom)

                ElseIf AggregateType.Value = AggregateFunction.CustomSQL Then
                    ' CustomSQL totals read a precomputed field named after the column plus
                    ' __Grouping and a level. Grand totals use 0. Subtotals use the text between
                    ' txtSub_ and the next underscore, so txtSub_2_TotalAmount gives 2. Other
                    ' names use the actual level of CurrentGroupLevel.
                    Dim strFieldName = ValueExpression
                    If IsGroundTotal Then
                        strFieldName &= "__Grouping0"
                    Else
                        Dim strSubGroupLevel As String
                        If TextBoxName.StartsWith("txtSub_", StringComparison.Ordinal) Then
                            strSubGroupLevel = TextBoxName.Replace("txtSub_", "")
                            strSubGroupLevel = strSubGroupLevel.Substring(0, strSubGroupLevel.IndexOf("_"))
                        Else
                            strSubGroupLevel = CStr(Report.Columns.GetActualGroupLevel(ViewForReport, CurrentGroupLevel, TableGroupCount))
                        End If
                        strFieldName &= "__Grouping" & strSubGroupLevel
                    End If
                    ' The combined field name is cleaned like any column name before it goes into
                    ' the Fields reference.
                    strFieldName = CCCRDLLibrary.CleanColumnName(strFieldName)
                    strValueExpression = "=(Fields!" & strFieldName & ".Value)"

                    WriteTablixBody_TablixCell(xmlWriter, False, TextBoxName, strValueExpression, ColSpan, LeftIndent,
                                        IsFieldRow, ReportColumn, PaperShowLine AndAlso (Not IsFieldRow OrElse PrintTotalLineRow), False, ColumnToCopyFrom)

                Else

                    ' Other aggregates wrap the field in the in-memory aggregate function name,
                    ' giving for example =SUM(Fields!Amount.Value) when that name is SUM.
                    Dim strActualAggregateFunction As String = CCCSQLLanguageWriter.GetAggregateFunction(AggregateType.Value, DataFilteringType.ADO_NET_InMemory)
                    strValueExpression = "=" & strActualAggregateFunction & "(Fields!" & ValueExpression & ".Value)"
                    ' For boolean columns shown as 1/0 and totalled with SUM or AVG, the values
                    ' are converted with CInt. Mid and Len then cut the last two characters from
                    ' the aggregate's text.
                    If Len(ReportColumn.CodeDataType) > 0 AndAlso
                            String.Equals(ReportColumn.CodeDataType.ToLower.Replace("system.", ""), "boolean", StringComparison.OrdinalIgnoreCase) Then
                        If strActualAggregateFunction = "SUM" OrElse strActualAggregateFunction = "AVG" Then

                            If ReportColumn.TextFieldFormat IsNot Nothing AndAlso ReportColumn.TextFieldFormat = "1/0" Then
                                strValueExpression = "=Mid(" & strActualAggregateFunction & "(CInt(Fields!" & ValueExpression & ".Value)),1,Len(" & strActualAggregateFunction & "(CInt(Fields!" & ValueExpression & ".Value)))-2)"
                            End If
                        End If
                    End If
                    WriteTablixBody_TablixCell(xmlWriter, False, TextBoxName, strValueExpression, ColSpan, LeftIndent,
                                        IsFieldRow, ReportColumn, PaperShowLine AndAlso (Not IsFieldRow OrElse PrintTotalLineRow), False, ColumnToCopyFrom)
                End If
            Else
                ' Columns without a total aggregation get an empty textbox named from
                ' TextBoxCount, which is then incremented.
                WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", ColSpan, 0, IsFieldRow, Nothing, PaperShowLine AndAlso (Not IsFieldRow OrElse PrintTotalLineRow), False, ColumnToCopyFrom)
                TextBoxCount += 1
            End If
        Else
            ' When no total applies, the collapsible layout still writes an empty cell to keep the
            ' row's cell count. The ordinary layout writes no cell here.
            If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
                WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", TextBoxCount), "", 1, 0, True, Nothing, PaperShowLine AndAlso CurrentGroupLevel = TableGroupCount, ColumnToCopyFrom)
                TextBoxCount += 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Wraps the content in TablixCell and CellContents and picks image, label, indicator or
    ''' textbox content. It then writes ColSpan and one empty TablixCell per covered column, since
    ''' RDL expects covered positions to be present as empty cells.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TablixCell(xmlWriter As System.Xml.XmlWriter,
                        IsTotalHeader As Boolean,
                        TextBoxName As String,
                        ValueExpression As String,
                        ColSpan As Integer,
                        LeftIndent As Decimal,
                        IsFieldRow As Boolean,
                        IsHeadingCell As Boolean,
                        ReportColumn As FENSALIX_Report_ColumnRow,
                        ShowUnderLine As Boolean,
                        IncludeConditionalFormatting As Boolean,
                        ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)

        With xmlWriter
            .WriteStartElement("TablixCell")
            .WriteStartElement("CellContents")

            ' Images apply only to field rows; the label row of an image column still shows its
            ' caption as text.
            If ReportColumn IsNot Nothing AndAlso
                    ReportColumn.ValueShowAs.GetValueOrDefault = ReportColumnShowAs.Image AndAlso
                    IsFieldRow Then
                WriteTablixBody_Image(xmlWriter, ReportColumn.GetColumnNameForLink, ReportColumn)

            ElseIf ReportColumn IsNot Nothing Then
                If IsFieldRow = False Then
                    Dim strReportTotalFlag As String = ""
                    If IsTotalHeader Then strReportTotalFlag = "TotalHeader_"
                    ' Label textbox names come from the value expression: textbox plus the cleaned
                    ' caption, with TotalHeader_ in front on total-header rows. If cleaning leaves
                    ' only textbox, the given TextBoxName is used instead.
                    Dim strCleanColumnName As String = String.Format("{0}textbox{1}", strReportTotalFlag, CCCRDLLibrary.CleanColumnName(ValueExpression))
                    If strCleanColumnName = "textbox" Then
                        strCleanColumnName = TextBoxName
                    End If
                    ' Total-header rows show the caption only for columns with a total
                    ' aggregation. Other columns get an empty textbox so the cell still exists.
                    If Not IsTotalHeader OrElse (ReportColumn.ColumnTotalAggregationTypeID.HasValue AndAlso ReportColumn.ColumnTotalAggregationTypeID.Value <> AggregateFunction.None) Then
                        WriteTablixBody_TextBox(xmlWriter, strCleanColumnName, ValueExpression, LeftIndent, IsFieldRow, ReportColumn, False, True, IsHeadingCell, ShowUnderLine, ReportColumnToCopyFrom)
                    ElseIf IsTotalHeader Then
                        WriteTablixBody_TextBox(xmlWriter, strCleanColumnName, "", LeftIndent, IsFieldRow, ReportColumn, False, True, IsHeadingCell, ShowUnderLine, ReportColumnToCopyFrom)
                    End If


                Else
                    ' Columns with indicator icons are drawn as a gauge panel instead of text.
                    Dim Indicators() As FENSALIX_Report_Column_IndicatorIconRow = ReportColumn.FindIndicatorIconsInOrder(False)
                    If Indicators.Length > 0 Then
                        WriteTablixBody_TextBox_Indicator(xmlWriter, TextBoxName, Indicators, ValueExpression, ShowUnderLine, Nothing, Nothing, Nothing, Nothing)
                    Else

                        ' Total rows are recognised by textbox name prefix: txtGroundTotal for
                        ' grand totals and txtSub_ for subtotals. In those rows the field format
                        ' is used only when ColumnTotalSameAsTextFieldFormat is set; otherwise the
                        ' totals format applies.
                        Dim IsTotalRowContainingColumnValueReference As Boolean = TextBoxName.StartsWith("txtGroundTotal", StringComparison.OrdinalIgnoreCase) OrElse TextBoxName.StartsWith("txtSub_", StringComparison.OrdinalIgnoreCase)
                        Dim strFieldFormat As Boolean = IsTotalRowContainingColumnValueReference AndAlso Not ReportColumn.ColumnTotalSameAsTextFieldFormat.GetValueOrDefault

                        If Len(ReportColumn.CodeDataType) > 0 AndAlso
                                String.Equals(ReportColumn.CodeDataType.ToLower.Replace("system.", ""), "boolean", StringComparison.OrdinalIgnoreCase) Then
                            ' Outside total rows, a boolean shown as 1/0 is turned into text with
                            ' CStr of the field named by the cleaned textbox name.
                            If Not IsTotalRowContainingColumnValueReference Then
                                If ReportColumn.TextFieldFormat IsNot Nothing AndAlso ReportColumn.TextFieldFormat = "1/0" Then
                                    ValueExpression = String.Format("=CStr(Fields!{0}.Value)", CCCRDLLibrary.CleanColumnName(TextBoxName.Replace(" ", "")))
                                End If
                            End If
                        End If

                        WriteTablixBody_TextBox(xmlWriter, TextBoxName, ValueExpression, LeftIndent, IsFieldRow, ReportColumn, IncludeConditionalFormatting, Not strFieldFormat, IsHeadingCell, ShowUnderLine, ReportColumnToCopyFrom)
                    End If

                End If
            Else
                WriteTablixBody_TextBox(xmlWriter, TextBoxName, ValueExpression, LeftIndent, IsFieldRow, ReportColumn, False, True, IsHeadingCell, ShowUnderLine, ReportColumnToCopyFrom)
            End If


            If ColSpan > 1 Then
                .WriteElementString("ColSpan", ColSpan.ToString)
            End If

            .WriteEndElement() 'End CellContents
            .WriteEndElement() 'End TablixCell

            'Add ColSpan - 1
            If ColSpan > 1 Then
                For intCellIndex As Integer = 1 To ColSpan - 1
                    .WriteStartElement("TablixCell")
                    .WriteEndElement() 'End TablixCell
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shared entry point that builds a plain instance only to reuse the gauge writer. The panel's
    ''' data set name and name suffix come from that fresh instance.
    ''' </summary>
    Public Shared Sub WriteIndicatorGaugeForPreview(xmlWriter As System.Xml.XmlWriter,
                                                    TextBoxName As String,
                                                    IndicatorRows() As FENSALIX_Report_Column_IndicatorIconRow,
                                                    ValueExpression As String,
                                                    LocationLeftCM As Single?, LocationTopCM As Single?,
                                                    WidthCM As Single?, HeightCM As Single?)
        Dim obj As New CCCRDLCTablix
        obj.WriteTablixBody_TextBox_Indicator(xmlWriter, TextBoxName, IndicatorRows, ValueExpression, False, LocationLeftCM, LocationTopCM, WidthCM, HeightCM)
    End Sub

    ''' <summary>
    ''' Writes a gauge panel holding one 25 by 25 state indicator for the value expression, with
    ''' fixed frame and background styling.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TextBox_Indicator(xmlWriter As System.Xml.XmlWriter,
                                                                TextBoxName As String,
                                                                IndicatorRows() As FENSALIX_Report_Column_IndicatorIconRow,
                                                                ValueExpression As String,
                                                                ShowUnderLine As Boolean,
                                                                LocationLeftCM As Single?, LocationTopCM As Single?,
                                                                WidthCM As Single?, HeightCM As Single?)
        With xmlWriter
            .WriteStartElement("GaugePanel")
            ' The panel name includes a new GUID without dashes on every call. Names stay unique,
            ' but repeated output is never byte-for-byte identical.
            .WriteAttributeString("Name", "GaugePanel_Indicator_" & Guid.NewGuid.ToString.Replace("-", "") & GetRDLSuffix)
            .WriteStartElement("StateIndicators")
            CCCRDLLibrary.WriteIndicatorIcon(xmlWriter, ValueExpression, IndicatorRows, Nothing, "Indicator_" & CCCRDLLibrary.CleanColumnName(TextBoxName), 25, 25)

            .WriteEndElement() 'End StateIndicators
            .WriteElementString("AutoLayout", "true")
            .WriteStartElement("BackFrame")
            .WriteStartElement("Style")
            .WriteStartElement("Border")
            .WriteElementString("Style", "None")
            .WriteEndElement() 'End Border
            .WriteElementString("BackgroundColor", "Gainsboro")
            .WriteElementString("BackgroundGradientType", "DiagonalLeft")
            .WriteElementString("BackgroundGradientEndColor", "Gray")
            .WriteElementString("BackgroundHatchType", "None")
            .WriteElementString("ShadowOffset", "0pt")
            .WriteEndElement() 'End Style
            .WriteStartElement("FrameBackground")
            .WriteStartElement("Style")
            .WriteElementString("BackgroundColor", "Silver")
            .WriteElementString("BackgroundGradientType", "DiagonalLeft")
            .WriteElementString("BackgroundGradientEndColor", "Gray")
            .WriteElementString("BackgroundHatchType", "None")
            .WriteEndElement() 'End Style
            .WriteEndElement() 'End FrameBackground
            .WriteStartElement("FrameImage")
            .WriteElementString("Source", "External")
            .WriteElementString("Value", String.Empty)
            .WriteEndElement() 'End FrameImage
            .WriteEndElement() 'End BackFrame
            .WriteStartElement("TopImage")
            .WriteElementString("Source", "External")
            .WriteElementString("Value", String.Empty)
            .WriteEndElement() 'End TopImage
            .WriteElementString("DataSetName", GetDataSetName(False))
            ' Position and size are written only when given. Table cells pass Nothing for all
            ' four, and the preview caller may pass values.
            If LocationLeftCM.HasValue Then .WriteElementString("Left", CCCRDLLibrary.FormatSizeToCMForRDL(LocationLeftCM.Value))
            If LocationTopCM.HasValue Then .WriteElementString("Top", CCCRDLLibrary.FormatSizeToCMForRDL(LocationTopCM.Value))
            If WidthCM.HasValue Then .WriteElementString("Width", CCCRDLLibrary.FormatSizeToCMForRDL(WidthCM.Value))
            If HeightCM.HasValue Then .WriteElementString("Height", CCCRDLLibrary.FormatSizeToCMForRDL(HeightCM.Value))

            .WriteStartElement("Style")
            If ShowUnderLine Then
                .WriteStartElement("BottomBorder")
                .WriteElementString("Style", "Solid")
                .WriteElementString("Width", "1pt")
                .WriteElementString("Color", "Black")
                .WriteEndElement() 'End bottom borde
            Else
                .WriteStartElement("Border")
                .WriteElementString("Style", "None")
                .WriteEndElement() 'End Border
            End If
            .WriteElementString("BackgroundColor", "White")
            .WriteEndElement() 'End style

            .WriteEndElement() 'End GaugePanel
        End With
    End Sub

    ''' <summary>
    ''' Names are cleaned and suffixed here, so callers pass raw names. Link and drill-through
    ''' actions attach only to field rows. Styling uses the column, or the copy-from column when
    ''' there is none. With neither, a minimal style is written only for heading or underlined
    ''' cells.
    ''' </summary>
    Protected Friend Overridable Sub WriteTablixBody_TextBox(xmlWriter As System.Xml.XmlWriter,
                        TextBoxName As String,
                        ValueExpression As String,
                        LeftIndent As Decimal,
                        IsFieldRow As Boolean,
                        ReportColumn As FENSALIX_Report_ColumnRow,
                        IncludeConditionalFormatting As Boolean,
                        IsColumnTotalSameAsTextFieldFormat As Boolean,
                        IsHeadingCell As Boolean,
                        ShowUnderLine As Boolean,
                        ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow,
                        Optional Top As Single? = Nothing,
                        Optional Height As Single? = Nothing)

        With xmlWriter
            .WriteStartElement("Textbox")
            .WriteAttributeString("Name", CCCRDLLibrary.CleanColumnName(TextBoxName) & GetRDLSuffix)
            .WriteElementString("CanGrow", "true")
            .WriteElementString("KeepTogether", "true")

            WriteTablixBody_Paragraphs(xmlWriter, ValueExpression, LeftIndent, IsFieldRow, ReportColumn, IncludeConditionalFormatting, IsColumnTotalSameAsTextFieldFormat, ReportColumnToCopyFrom)


            ' A link column's field cell gets a hyperlink action built from the column's link
            ' name.
            If ReportColumn IsNot Nothing AndAlso IsFieldRow AndAlso ReportColumn.ValueShowAs.GetValueOrDefault = ReportColumnShowAs.Link Then
                WriteTablixBody_ActionInfo(xmlWriter, ReportColumn.GetColumnNameForLink, ReportColumn)
            End If
            If IsFieldRow Then
                ' Drill-through is written for every field cell, whether or not a column is known.
                WriteDrillThroughAction(xmlWriter, ReportColumn)
            End If

            ' The copy-from column stands in for a missing column only for the Style block below.
            ' The paragraphs above were already written with the original value.
            If ReportColumn Is Nothing AndAlso ReportColumnToCopyFrom IsNot Nothing Then
                ReportColumn = ReportColumnToCopyFrom
            End If

            If ReportColumn IsNot Nothing Then
                WriteTablixBody_TextBoxStyle(xmlWriter, IsFieldRow, ReportColumn, IncludeConditionalFormatting, ShowUnderLine, LeftIndent, ReportColumnToCopyFrom)
            Else
                If IsHeadingCell OrElse ShowUnderLine = True Then
                    .WriteStartElement("Style")
                    If ShowUnderLine Then
                        .WriteStartElement("BottomBorder")
                        .WriteElementString("Style", "Solid")
                        .WriteElementString("Width", "1pt")
                        .WriteElementString("Color", "Black")
                        .WriteEndElement() 'End BottomBorder
                    End If
                    CCCRDLLibrary.WritePaddingSection(xmlWriter, LeftIndent, 3, 3)
                    .WriteEndElement() 'End Style
                End If
            End If

            If Top.HasValue Then
                .WriteElementString("Top", CCCRDLLibrary.FormatMeasurementForRDL(Top.Value))
            End If
            If Height.HasValue Then
                .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(Height.Value))
            End If

            .WriteEndElement() 'End Textbox
        End With
    End Sub

    ''' <summary>
    ''' One paragraph with a single text run. Paragraph alignment is added only when a column is
    ''' known.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_Paragraphs(xmlWriter As System.Xml.XmlWriter,
                                                         ValueExpression As String,
                                                         LeftIndent As Decimal,
                                                         IsFieldRow As Boolean,
                                                         ReportColumn As FENSALIX_Report_ColumnRow,
                                                         IncludeConditionalFormatting As Boolean,
                                                         IsColumnTotalSameAsTextFieldFormat As Boolean,
                                                         ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)
        xmlWriter.WriteStartElement("Paragraphs")
        xmlWriter.WriteStartElement("Paragraph")
        With xmlWriter
            WriteTablixBody_TextRuns(xmlWriter, ValueExpression, IsFieldRow, ReportColumn, IncludeConditionalFormatting, IsColumnTotalSameAsTextFieldFormat, ReportColumnToCopyFrom)
            If ReportColumn IsNot Nothing Then
                WriteTablixBody_TextBoxStyle_ParagraphStyle(xmlWriter, IsFieldRow, ReportColumn)
            End If
            .WriteEndElement() 'End Paragraph
            .WriteEndElement() 'End Paragraphs
        End With
    End Sub
    Protected Overridable Sub WriteTablixBody_ActionInfo(xmlWriter As System.Xml.XmlWriter,
                                                                 ValueExpression As String,
                                                         ReportColumn As FENSALIX_Report_ColumnRow)
        xmlWriter.WriteStartElement("ActionInfo")
        xmlWriter.WriteStartElement("Actions")
        xmlWriter.WriteStartElement("Action")
        With xmlWriter
            ' The hyperlink is the field named by the cleaned, space-free column name, so each row
            ' links to its own value.
            Dim strValueExpression As String = CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(ValueExpression.Replace(" ", "")))
            .WriteElementString("Hyperlink", strValueExpression)
            .WriteEndElement() 'End Action
            .WriteEndElement() 'End Actions
            .WriteEndElement() 'End ActionInfo
        End With
    End Sub

    Protected Overridable Sub WriteTablixBody_Image(xmlWriter As System.Xml.XmlWriter,
                                ValueExpression As String,
                            ReportColumn As FENSALIX_Report_ColumnRow)
        With xmlWriter
            .WriteStartElement("Image")
            ' The image name comes from the column ID with dashes removed, so each column's image
            ' element has its own name.
            Dim ImageName As String = ReportColumn.ReportColumnID.ToString.Replace("-", "")
            .WriteAttributeString("Name", "Image" & ImageName & GetRDLSuffix)
            .WriteElementString("Source", "Database")
            Dim strFixedName As String = CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(ReportColumn.Caption.Replace(" ", "")))
            .WriteStartElement("Value")
            .WriteValue(strFixedName)
            .WriteEndElement() 'End Value 
            ' The MIME type is always image/jpeg; the image data comes from the field named after
            ' the cleaned caption.
            Dim mtype As String = "image/jpeg"
            Dim strSizing As String = String.Empty
            ' An unset ImageDisplay converts to an empty string and defaults to FitProportional.
            ' Original_Size writes no Sizing element at all.
            If Not ReportColumn.ImageDisplay.ToString = "" Then
                If ReportColumn.ImageDisplay.ToString = ImageDisplay.Fit_Proportional.ToString Then
                    strSizing = "FitProportional"
                ElseIf ReportColumn.ImageDisplay.ToString = ImageDisplay.Original_Size.ToString Then
                    strSizing = ""
                ElseIf ReportColumn.ImageDisplay.ToString = ImageDisplay.Fit_To_Size.ToString Then
                    strSizing = "Fit"
                ElseIf ReportColumn.ImageDisplay.ToString = ImageDisplay.Clip.ToString Then
                    strSizing = "Clip"
                End If
            Else 'Default to Fit_Proportional
                strSizing = "FitProportional"
            End If

            .WriteElementString("MIMEType", mtype)
            If Not strSizing = "" Then
                .WriteElementString("Sizing", strSizing)
            End If
            .WriteEndElement() 'End Image
        End With
    End Sub
    Protected Overridable Sub WriteTablixBody_TextRuns(xmlWriter As System.Xml.XmlWriter,
                            ValueExpression As String,
                                IsFieldRow As Boolean,
                                ReportColumn As FENSALIX_Report_ColumnRow,
                                IncludeConditionalFormatting As Boolean,
                                IsColumnTotalSameAsTextFieldFormat As Boolean,
                                    ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)

        With xmlWriter
            .WriteStartElement("TextRuns")
            .WriteStartElement("TextRun")

            ' A zero or negative width blanks the value: field width for field rows, label width
            ' for label rows. An unset width keeps the value.
            If ReportColumn IsNot Nothing Then
                If IsFieldRow Then
                    If ReportColumn.FieldWidth.HasValue AndAlso ReportColumn.FieldWidth <= 0 Then
                        .WriteElementString("Value", String.Empty)
                    Else
                        .WriteElementString("Value", ValueExpression)
                    End If
                Else
                    If ReportColumn.LabelWidth.HasValue AndAlso ReportColumn.LabelWidth <= 0 Then
                        .WriteElementString("Value", String.Empty)
                    Else
                        .WriteElementString("Value", ValueExpression)
                    End If
                End If
            Else
                .WriteElementString("Value", ValueExpression)

            End If


            If ReportColumn IsNot Nothing Then
                WriteTablixBody_TextBoxStyle_FontStyle(xmlWriter, IsFieldRow, ReportColumn, IncludeConditionalFormatting, IsColumnTotalSameAsTextFieldFormat, ValueExpression, ReportColumnToCopyFrom)
            End If

            .WriteEndElement() 'End TextRun
            .WriteEndElement() 'End TextRuns
        End With
    End Sub

    ''' <summary>
    ''' Alignment comes from TextAlignID on field rows and LabelAlignID on label rows. An empty
    ''' Style element is written when the relevant one is unset.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TextBoxStyle_ParagraphStyle(xmlWriter As System.Xml.XmlWriter,
                                                                         IsFieldRow As Boolean,
                                                                          ReportColumn As FENSALIX_Report_ColumnRow)
        With xmlWriter
            .WriteStartElement("Style")

            If IsFieldRow Then
                If ReportColumn.TextAlignID.HasValue Then
                    .WriteElementString("TextAlign", CCCRDLLibrary.FormatTextAlignForRDL(ReportColumn.TextAlignID.Value))
                End If
            Else
                If ReportColumn.LabelAlignID.HasValue AndAlso Len(ReportColumn.LabelAlignID) > 0 Then
                    .WriteElementString("TextAlign", CCCRDLLibrary.FormatTextAlignForRDL(ReportColumn.LabelAlignID.Value))
                End If

            End If
            .WriteEndElement() 'End Style
        End With
    End Sub

    ''' <summary>
    ''' Field rows and label rows use separate property sets. Each value falls back from the column,
    ''' to the copy-from column, to feature defaults when ShouldUseRDLFeatureSettings allows, to the
    ''' report defaults.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TextBoxStyle_FontStyle(xmlWriter As System.Xml.XmlWriter,
                                                                     IsFieldRow As Boolean, ReportColumn As FENSALIX_Report_ColumnRow,
                                                                     IncludeConditionalFormatting As Boolean,
                                    IsColumnTotalSameAsTextFieldFormat As Boolean,
                                    ValueExpression As String,
                                    ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)
        Dim LabelColour As Integer?
        Dim bolIsLink As Boolean = False
        ' Link columns underline their field text whatever the underline setting says; label rows
        ' are not affected.
        If ReportColumn IsNot Nothing AndAlso ReportColumn.ValueShowAs.HasValue AndAlso ReportColumn.ValueShowAs.Value = ReportColumnShowAs.Link Then
            If IsFieldRow Then
                'Header should override the Value Show As
                bolIsLink = True
            End If
        End If
        With xmlWriter
            .WriteStartElement("Style")


            If IsFieldRow Then
                ' Conditional expressions are looked up by caption and used only with
                ' IncludeConditionalFormatting. GetFormatExpression combines them with the static
                ' value.
                Dim rowColumnFormatExpression As CCCRDLColumnFormat = Nothing
                If ColumnFormatExpressions IsNot Nothing Then
                    ColumnFormatExpressions.TryGetValue(ReportColumn.Caption, rowColumnFormatExpression)
                End If
                Dim FontWeightFormatExpressions As List(Of CCCRDLFormatExpression) = Nothing
                Dim IsUnderlinedFormatExpressions As List(Of CCCRDLFormatExpression) = Nothing
                Dim IsItalicFormatExpressions As List(Of CCCRDLFormatExpression) = Nothing
                Dim TextColourFormatExpressions As List(Of CCCRDLFormatExpression) = Nothing
                If rowColumnFormatExpression IsNot Nothing Then
                    If IncludeConditionalFormatting Then
                        FontWeightFormatExpressions = rowColumnFormatExpression.TextIsBoldExpressions
                    End If
                End If

                Dim bolItemIsBold As Boolean = False
                ' For bold, underline and italic the copy source can only switch a style on: a
                ' column set to False still takes True from its copy source.
                If ReportColumn.TextIsBold.HasValue AndAlso ReportColumn.TextIsBold.Value = True Then
                    bolItemIsBold = ReportColumn.TextIsBold.Value
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                        ReportColumnToCopyFrom.TextIsBold.HasValue AndAlso
                        ReportColumnToCopyFrom.TextIsBold.Value = True Then
                        bolItemIsBold = ReportColumnToCopyFrom.TextIsBold.Value
                    End If
                End If

                .WriteElementString("FontWeight", CCCRDLLibrary.GetFormatExpression(CCCRDLLibrary.FormatFontWeightForRDL(bolItemIsBold), FontWeightFormatExpressions))

                If rowColumnFormatExpression IsNot Nothing Then
                    If IncludeConditionalFormatting Then
                        IsUnderlinedFormatExpressions = rowColumnFormatExpression.TextIsUnderlineExpressions
                    End If
                End If

                Dim bolItemIsUnderlined As Boolean = False
                If ReportColumn.TextIsUnderline.HasValue AndAlso ReportColumn.TextIsUnderline.Value = True Then
                    bolItemIsUnderlined = ReportColumn.TextIsUnderline.Value
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                        ReportColumnToCopyFrom.TextIsUnderline.HasValue AndAlso
                        ReportColumnToCopyFrom.TextIsUnderline.Value = True Then
                        bolItemIsUnderlined = ReportColumnToCopyFrom.TextIsUnderline.Value
                    End If
                End If

                .WriteElementString("TextDecoration", CCCRDLLibrary.GetFormatExpression(CCCRDLLibrary.FormatTextDecorationForRDL(bolItemIsUnderlined OrElse bolIsLink), IsUnderlinedFormatExpressions))


                If rowColumnFormatExpression IsNot Nothing Then
                    If IncludeConditionalFormatting Then
                        IsItalicFormatExpressions = rowColumnFormatExpression.TextIsItalicExpressions
                    End If
                End If

                Dim bolItemIsItalic As Boolean = False
                If ReportColumn.TextIsItalic.HasValue AndAlso ReportColumn.TextIsItalic.Value = True Then
                    bolItemIsItalic = ReportColumn.TextIsItalic.Value
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                        ReportColumnToCopyFrom.TextIsItalic.HasValue AndAlso
                        ReportColumnToCopyFrom.TextIsItalic.Value = True Then
                        bolItemIsItalic = ReportColumnToCopyFrom.TextIsItalic.Value
                    End If
                End If

                .WriteElementString("FontStyle", CCCRDLLibrary.GetFormatExpression(CCCRDLLibrary.FormatFontStyleForRDL(bolItemIsItalic), IsItalicFormatExpressions))


                If rowColumnFormatExpression IsNot Nothing Then
                    If IncludeConditionalFormatting Then
                        TextColourFormatExpressions = rowColumnFormatExpression.TextFontColourExpressions
                    End If
                End If
                ' Colour starts from c_DefaultColour and is replaced by the column, the copy
                ' source or the feature default, in that order. The Color element is skipped when
                ' the combined expression is empty.
                Dim TextColorBGR As Integer = CCCRDLLibrary.c_DefaultColour

                If ReportColumn.TextFontColour.HasValue Then
                    TextColorBGR = CInt(ReportColumn.TextFontColour)
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.TextFontColour.HasValue Then
                        TextColorBGR = CInt(ReportColumnToCopyFrom.TextFontColour)
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                            If CCCRDLFeatures.DefaultTextForeColour.HasValue Then
                                TextColorBGR = CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb
                            End If
                        End If
                    End If
                End If

                Dim TextColourString As String = CCCRDLLibrary.GetFormatExpressionForColour(TextColorBGR, TextColourFormatExpressions)
                If Len(TextColourString) > 0 Then
                    .WriteElementString("Color", TextColourString)
                End If

                'Test what happens with labels that contain columns.
                If IsColumnTotalSameAsTextFieldFormat Then
                    ' Values ending in COUNT(*) never get a format.
                    ' ShouldformatBeRemovedFromColumn can replace the field format with Nothing
                    ' before it is written.
                    Dim Format As String = FENSALIXFieldLibrary.GetFormat(ReportColumn)
                    If Len(Format) > 0 AndAlso Not ValueExpression.EndsWith("COUNT(*)", StringComparison.OrdinalIgnoreCase) Then
                        If ShouldformatBeRemovedFromColumn(ReportColumn, False) Then
                            Format = Nothing
                        End If
                        .WriteElementString("Format", Format)
                    End If

                Else
                    ' When totals do not share the field format, TextFieldColumnTotalsFormat is
                    ' used, but only if it is non-empty.
                    If Len(ReportColumn.TextFieldColumnTotalsFormat) > 0 AndAlso Not ValueExpression.EndsWith("COUNT(*)", StringComparison.OrdinalIgnoreCase) Then
                        .WriteElementString("Format", ReportColumn.TextFieldColumnTotalsFormat)
                    End If

                End If
                ' The font family falls back from column, to copy source, to the feature default
                ' text font, to DefaultFontName.
                If Len(ReportColumn.TextFontName) > 0 Then
                    .WriteElementString("FontFamily", ReportColumn.TextFontName)

                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso Len(ReportColumnToCopyFrom.TextFontName) > 0 Then
                        .WriteElementString("FontFamily", ReportColumnToCopyFrom.TextFontName)
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso Len(CCCRDLFeatures.DefaultTextFontName) > 0 Then
                            .WriteElementString("FontFamily", CCCRDLFeatures.DefaultTextFontName)
                        Else
                            .WriteElementString("FontFamily", DefaultFontName)
                        End If

                    End If
                End If

                ' Len of the nullable size checks that its text form is not empty before the value
                ' is used.
                If ReportColumn.TextFontSize.HasValue AndAlso Len(ReportColumn.TextFontSize) > 0 Then
                    .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(ReportColumn.TextFontSize.Value))

                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.TextFontSize.HasValue AndAlso Len(ReportColumnToCopyFrom.TextFontSize) > 0 Then
                        .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(ReportColumnToCopyFrom.TextFontSize.Value))
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                            If CCCRDLFeatures.DefaultTextFontSize.HasValue Then
                                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultTextFontSize.Value))
                            Else
                                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(CCCbaseRDL.DefaultFontSize)))
                            End If
                        Else
                            .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(CCCbaseRDL.DefaultFontSize)))
                        End If
                    End If

                End If

            Else
                ' Labels follow the same fallback order, using the label properties and the
                ' column-header feature defaults.
                If Len(ReportColumn.LabelFontName) > 0 Then
                    .WriteElementString("FontFamily", ReportColumn.LabelFontName)
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso Len(ReportColumnToCopyFrom.LabelFontName) > 0 Then
                        .WriteElementString("FontFamily", ReportColumnToCopyFrom.LabelFontName)
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso Len(CCCRDLFeatures.DefaultColumnHeaderFontName) > 0 Then
                            .WriteElementString("FontFamily", CCCRDLFeatures.DefaultColumnHeaderFontName)
                        Else
                            .WriteElementString("FontFamily", DefaultFontName)
                        End If

                    End If
                End If

                ' As for field text, the copy source can only turn bold, underline or italic on
                ' for a label.
                Dim bolLabelIsBold As Boolean = False
                If ReportColumn.LabelIsBold.HasValue AndAlso ReportColumn.LabelIsBold.Value = True Then
                    bolLabelIsBold = CBool(ReportColumn.LabelIsBold)
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                        ReportColumnToCopyFrom.LabelIsBold.HasValue AndAlso
                        ReportColumnToCopyFrom.LabelIsBold.Value = True Then
                        bolLabelIsBold = CBool(ReportColumnToCopyFrom.LabelIsBold)
                    End If
                End If
                .WriteElementString("FontWeight", CCCRDLLibrary.FormatFontWeightForRDL(bolLabelIsBold))
                If ReportColumn.LabelFontSize.HasValue AndAlso Len(ReportColumn.LabelFontSize) > 0 Then
                    .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(ReportColumn.LabelFontSize.Value))
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.LabelFontSize.HasValue AndAlso Len(ReportColumnToCopyFrom.LabelFontSize) > 0 Then
                        .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(ReportColumnToCopyFrom.LabelFontSize.Value))
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                            If CCCRDLFeatures.DefaultColumnHeaderFontSize.HasValue Then
                                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultColumnHeaderFontSize.Value))
                            Else
                                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(CCCbaseRDL.DefaultFontSize)))
                            End If
                        Else
                            .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(CCCbaseRDL.DefaultFontSize)))
                        End If

                    End If

                End If

                ' Without any label colour source no Color element is written, leaving the
                ' renderer default.
                If ReportColumn.LabelFontColour.HasValue Then
                    LabelColour = CInt(ReportColumn.LabelFontColour)
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.LabelFontColour.HasValue Then
                        LabelColour = CInt(ReportColumnToCopyFrom.LabelFontColour)
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                            If CCCRDLFeatures.DefaultColumnHeaderForeColour.HasValue Then
                                LabelColour = CCCRDLFeatures.DefaultColumnHeaderForeColour.Value.ToArgb
                            End If
                        End If
                    End If
                End If
                If LabelColour.HasValue Then
                    .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(LabelColour.Value))
                End If

                Dim bolLabelIsUnderlined As Boolean = False
                If ReportColumn.LabelIsUnderline.HasValue AndAlso ReportColumn.LabelIsUnderline.Value = True Then
                    bolLabelIsUnderlined = ReportColumn.LabelIsUnderline.Value
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                    ReportColumnToCopyFrom.LabelIsUnderline.HasValue AndAlso
                    ReportColumnToCopyFrom.LabelIsUnderline.Value = True Then
                        bolLabelIsUnderlined = ReportColumnToCopyFrom.LabelIsUnderline.Value
                    End If
                End If

                .WriteElementString("TextDecoration", CCCRDLLibrary.FormatTextDecorationForRDL(bolLabelIsUnderlined OrElse bolIsLink))

                Dim bolLabelIsItalic As Boolean = False
                If ReportColumn.LabelIsItalic.HasValue AndAlso ReportColumn.LabelIsItalic.Value = True Then
                    bolLabelIsItalic = ReportColumn.LabelIsItalic.Value
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso
                    ReportColumnToCopyFrom.LabelIsItalic.HasValue AndAlso
                    ReportColumnToCopyFrom.LabelIsItalic.Value = True Then
                        bolLabelIsItalic = ReportColumnToCopyFrom.LabelIsItalic.Value
                    End If
                End If

                .WriteElementString("FontStyle", CCCRDLLibrary.FormatFontStyleForRDL(bolLabelIsItalic))
            End If
            .WriteEndElement() 'End Style
        End With

    End Sub

    ''' <summary>
    ''' Labels get their background and writing mode here. Field cells delegate background colour to
    ''' WriteTablixBody_TextBoxStyle_BackgroundColour so conditional backgrounds apply. Padding
    ''' combines the left indent with right padding for right-aligned text.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TextBoxStyle(xmlWriter As System.Xml.XmlWriter,
                     IsFieldRow As Boolean, ReportColumn As FENSALIX_Report_ColumnRow,
                     IncludeConditionalFormatting As Boolean, ShowUnderLine As Boolean, LeftIndent As Decimal,
                                                                          ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)
        Dim BackgroundColour As Integer?
        With xmlWriter
            .WriteStartElement("Style")

            If IsFieldRow = False Then
                If ReportColumn.LabelBackColour.HasValue Then
                    BackgroundColour = ReportColumn.LabelBackColour
                Else
                    If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.LabelBackColour.HasValue Then
                        BackgroundColour = CInt(ReportColumnToCopyFrom.LabelBackColour)
                    Else
                        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                            If CCCRDLFeatures.DefaultColumnHeaderBackColour.HasValue Then
                                BackgroundColour = CCCRDLFeatures.DefaultColumnHeaderBackColour.Value.ToArgb
                            End If
                        End If
                    End If

                End If
                If BackgroundColour.HasValue Then
                    .WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(BackgroundColour.Value))
                End If
                ' A Horizontal label orientation is replaced by the copy source's orientation when
                ' that has a value. Both vertical orientations write Vertical with bottom
                ' alignment.
                Dim LabelOrientation As TextOrientation? = ReportColumn.LabelOrientationID
                If LabelOrientation.GetValueOrDefault = TextOrientation.Horizontal AndAlso ReportColumnToCopyFrom IsNot Nothing Then
                    If ReportColumnToCopyFrom.LabelOrientationID.HasValue Then
                        LabelOrientation = ReportColumnToCopyFrom.LabelOrientationID
                    End If
                End If
                If LabelOrientation.HasValue AndAlso
                    Len(LabelOrientation) > 0 Then
                    Dim TextDirection As String = "Horizontal"
                    If LabelOrientation = TextOrientation.VerticalTopToBottom Then
                        TextDirection = "Vertical"
                    ElseIf LabelOrientation = TextOrientation.VerticalBottomToTop Then
                        TextDirection = "Vertical"
                    End If
                    .WriteElementString("WritingMode", TextDirection)
                    If TextDirection = "Vertical" Then
                        .WriteElementString("VerticalAlign", "Bottom")
                    End If

                End If
            Else
                WriteTablixBody_TextBoxStyle_BackgroundColour(xmlWriter, ReportColumn, IncludeConditionalFormatting, ReportColumnToCopyFrom)
            End If
            If ShowUnderLine Then
                .WriteStartElement("BottomBorder")
                .WriteElementString("Style", "Solid")
                .WriteElementString("Width", "1pt")
                .WriteElementString("Color", "Black")
                .WriteEndElement() 'End bottom borde
            End If

            ' Right padding is RightIndentSize only for right alignment and 0 otherwise, so with
            ' the default 1.5 a right-aligned column gets 1.5 on the right.
            Dim sngIndentSize As Single = 0
            If IsFieldRow Then
                If ReportColumn.TextAlignID.HasValue Then
                    If ReportColumn.TextAlignID.GetValueOrDefault = TextAlign.Right Then
                        sngIndentSize = CSng(RightIndentSize)
                    End If
                End If
            Else
                If ReportColumn.LabelAlignID.HasValue AndAlso Len(ReportColumn.LabelAlignID) > 0 Then
                    If ReportColumn.LabelAlignID.GetValueOrDefault = TextAlign.Right Then
                        sngIndentSize = CSng(RightIndentSize)
                    End If
                End If
            End If
            CCCRDLLibrary.WritePaddingSection(xmlWriter, LeftIndent, sngIndentSize, 3)
            .WriteEndElement() 'End Style
        End With
    End Sub

    ''' <summary>
    ''' Background comes from the column, the copy source or the feature default, combined with any
    ''' conditional background expressions. Nothing is written when the result is empty.
    ''' </summary>
    Protected Overridable Sub WriteTablixBody_TextBoxStyle_BackgroundColour(xmlWriter As System.Xml.XmlWriter,
                  ReportColumn As FENSALIX_Report_ColumnRow,
                   IncludeConditionalFormatting As Boolean, ReportColumnToCopyFrom As FENSALIX_Report_ColumnRow)
        Dim rowColumnFormatExpression As CCCRDLColumnFormat = Nothing
        If ColumnFormatExpressions IsNot Nothing Then
            ColumnFormatExpressions.TryGetValue(ReportColumn.Caption, rowColumnFormatExpression)
        End If
        Dim BackgroundColourFormatExpressions As List(Of CCCRDLFormatExpression) = Nothing
        If rowColumnFormatExpression IsNot Nothing Then
            If IncludeConditionalFormatting Then
                BackgroundColourFormatExpressions = rowColumnFormatExpression.TextBackColourExpressions
            End If
        End If
        Dim BackColor As Integer? = Nothing
        If ReportColumn.TextBackColour.HasValue Then
            BackColor = CInt(ReportColumn.TextBackColour)
        Else
            If ReportColumnToCopyFrom IsNot Nothing AndAlso ReportColumnToCopyFrom.TextBackColour.HasValue Then
                BackColor = CInt(ReportColumnToCopyFrom.TextBackColour)
            Else
                If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                    If CCCRDLFeatures.DefaultTextBackColour.HasValue Then
                        BackColor = CCCRDLFeatures.DefaultTextBackColour.Value.ToArgb
                    End If
                End If
            End If
        End If

        Dim BackColourString As String = CCCRDLLibrary.GetFormatExpressionForColour(BackColor, BackgroundColourFormatExpressions)
        If Len(BackColourString) > 0 Then
            xmlWriter.WriteElementString("BackgroundColor", BackColourString)
        End If
    End Sub

    ''' <summary>
    ''' Builds a separate table of the report columns that are visible in the view, not hidden and
    ''' wider than zero. Values are copied for each column name the new table also has; order and
    ''' width are then taken from the view.
    ''' </summary>
    Private Function GetMatrixColumnTable() As FENSALIX_Report_ColumnDataTable
        Dim tbl As FENSALIX_Report_ColumnDataTable
        Dim rowOld As FENSALIX_Report_ColumnRow
        Dim rowNew As FENSALIX_Report_ColumnRow

        tbl = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_ColumnDataTable)(Me)

        For Each dataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered()
            rowOld = Report.Columns.FindByCaption(dataViewColumn.Caption)

            ' Nullable logic: when visibility and the hidden flag combine to Nothing, the If
            ' treats it as False and the column is left out.
            Dim bolIsVisibleAndNotHidden As Boolean? = dataViewColumn.IsVisible AndAlso Not rowOld.IsHidden

            If bolIsVisibleAndNotHidden AndAlso rowOld.FieldWidth > 0 Then

                'Only Add to the column table if the data view column is displayed and the columns are not hidden.
                rowNew = tbl.NewRowWithoutDefaults

                For Each fensalixDataColumn As CCCDataColumn In rowOld.Table.GetCCCColumns(False)
                    Dim newColumn = tbl.FindColumn(fensalixDataColumn.ColumnName, True)
                    If newColumn IsNot Nothing Then
                        rowNew.Item(CType(newColumn, FENSALIXDataColumn)) = rowOld.Item(fensalixDataColumn)
                    End If
                Next
                ' View order and view width replace the copied report values, so matrix columns
                ' follow the user's view.
                rowNew.ReportColumnOrder = dataViewColumn.DataViewColumnOrder
                rowNew.FieldWidth = dataViewColumn.ColumnWidth
                tbl.AddRow(rowNew)

            End If
        Next

        Return tbl
    End Function
    ''' <summary>
    ''' The column count is the number of non-heading columns that fit the width. The same value is
    ''' stored in ColumnHierarchy_ColumnCount_NonHeadingColumnsCount.
    ''' </summary>
    Protected Overridable Function CalculateTablixHierarchy_ColumnHierarchy(ReportWidth As Single) As Integer
        ColumnHierarchy_ColumnCount_NonHeadingColumnsCount = CalculateTablixHierarchy_ColumnHierarchy_NonHeading(ReportWidth)
        Return ColumnHierarchy_ColumnCount_NonHeadingColumnsCount
    End Function

    ''' <summary>
    ''' Adds column widths in view order and stops before the first column that would push width
    ''' plus the group indent past ReportWidth. Take widths 100, 100 and 100, ReportWidth 250, and
    ''' an indent of 0.5 × 2 × 28.571 ≈ 28.57. Then 128.57 and 228.57 fit but 328.57 does not, so 2
    ''' is returned; 228.57 &lt; 250 switches the filler on.
    ''' </summary>
    Protected Overridable Function CalculateTablixHierarchy_ColumnHierarchy_NonHeading(ReportWidth As Single) As Integer
        Dim sngTotalPageWidth As Single = 0
        Dim intVisibleColumnCount As Integer = 0
        Dim sngColumnWidth As Single = 0

        For Each rowDataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered
            Dim rowReportColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(rowDataViewColumn.Caption)
            ' A view column with no report column ends the count at that point.
            If rowReportColumn Is Nothing Then
                Exit For
            End If
            'Column Is visible in user view in fensalix_dataview
            'Column IsVisible is based on the columns that have been defined as visible when the report template was established. 
            'If the report template is used for a datasource, then the default view will be set from the column specifications in the fensalix_report_column
            'when the table was established.
            If rowDataViewColumn.IsVisible.GetValueOrDefault Then
                If Not rowReportColumn.IsHidden.GetValueOrDefault Then
                    If rowReportColumn.FieldWidth.GetValueOrDefault > 0 Then
                        ' With headings and groups, heading columns are shown by group rows and
                        ' are not counted as body columns.
                        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                                TableGroupCount > 0 Then
                            'Hidden Group By Columns
                            If Not rowReportColumn.ReportHeadingLevel.HasValue Then
                                sngColumnWidth = GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn, rowDataViewColumn)
                                sngTotalPageWidth += sngColumnWidth
                                intVisibleColumnCount += 1
                            End If
                        Else
                            sngColumnWidth = GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn, rowDataViewColumn)
                            sngTotalPageWidth += sngColumnWidth
                            intVisibleColumnCount += 1
                        End If
                    End If
                End If
            End If

            ' Checked after each view column. The column that crossed the limit is taken back off
            ' both the total and the count.
            If sngTotalPageWidth + CSng(LeftIndentSize * TableGroupCount * CMToPointRate) > ReportWidth Then
                sngTotalPageWidth -= sngColumnWidth
                intVisibleColumnCount -= 1
                Exit For
            End If
        Next

        ' An exact fit leaves the filler off. This method only ever sets ShouldWriteEmptyColumn to
        ' True, never back to False.
        If (sngTotalPageWidth + CSng(LeftIndentSize * TableGroupCount * CMToPointRate)) < ReportWidth Then
            ShouldWriteEmptyColumn = True
        End If

        Return intVisibleColumnCount
    End Function
    ''' <summary>
    ''' For each level, counts heading columns at that level until their widths exceed ReportWidth,
    ''' then returns twice the largest count over all levels. It returns 0 without headings or
    ''' groups. Levels with 2 and 3 fitting columns give 6.
    ''' </summary>
    Protected Overridable Function CalculateTablixHierarchy_ColumnHierarchy_Heading(ReportWidth As Single) As Integer
        Dim sngTotalPageWidth As Single = 0
        Dim intMaxVisibleColumnCount As Integer = 0


        If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                            TableGroupCount > 0 Then
            Dim intVisibleColumnCount As Integer = 0
            For intGroupCount As Integer = 1 To TableGroupCount
                intVisibleColumnCount = 0
                sngTotalPageWidth = 0

                For Each rowReportColumn As FENSALIX_Report_ColumnRow In Report.Columns.SelectVisibleOrdered(ViewForReport, intGroupCount)
                    If rowReportColumn.ReportHeadingLevel.HasValue Then

                        Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(rowReportColumn.Caption)

                        sngTotalPageWidth += GetColumnWidth(ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowReportColumn, rowDataViewColumn)
                        intVisibleColumnCount += 1
                        ' The column that crosses ReportWidth is not counted and ends the count
                        ' for that level.
                        If sngTotalPageWidth > ReportWidth Then
                            intVisibleColumnCount -= 1
                            Exit For
                        End If
                    End If
                Next
                If intVisibleColumnCount > intMaxVisibleColumnCount Then
                    intMaxVisibleColumnCount = intVisibleColumnCount
                End If
            Next
        End If

        Return intMaxVisibleColumnCount * 2
    End Function

    ''' <summary>
    ''' Label cells of non-heading columns return 0. Heading labels use the label width, raised to
    ''' at least 15 with collapsible headings, then the view width, the field width, or 100. Other
    ''' cells use the view width, then the field width, then 100. A view width of 80 returns 80 even
    ''' when FieldWidth is 120.
    ''' </summary>
    Friend Shared Overloads Function GetColumnWidth(IsUsingCollapsibleHeadings As Boolean,
                                                    ReportColumn As FENSALIX_Report_ColumnRow,
                                                    ReportViewColumn As FENSALIX_DataView_ColumnRow,
                                                    IsLabelCell As Boolean) As Single
        Dim sngColumnWidth As Single
        If IsLabelCell Then
            If ReportColumn.ReportHeadingLevel.HasValue Then
                If ReportColumn.LabelWidth.HasValue Then
                    sngColumnWidth = ReportColumn.LabelWidth.Value
                    If IsUsingCollapsibleHeadings AndAlso sngColumnWidth < 15 Then 'Column Heading Label is too wide because Split row above it is not visible.
                        sngColumnWidth = 15
                    End If
                ElseIf ReportViewColumn IsNot Nothing AndAlso ReportViewColumn.ColumnWidth.HasValue Then
                    sngColumnWidth = ReportViewColumn.ColumnWidth.Value
                ElseIf ReportColumn.FieldWidth.HasValue Then
                    sngColumnWidth = ReportColumn.FieldWidth.Value
                Else
                    sngColumnWidth = 100
                End If
            End If
        Else
            If ReportViewColumn IsNot Nothing AndAlso ReportViewColumn.ColumnWidth.HasValue Then
                sngColumnWidth = ReportViewColumn.ColumnWidth.Value
            ElseIf ReportColumn.FieldWidth.HasValue Then
                sngColumnWidth = ReportColumn.FieldWidth.Value
            Else
                sngColumnWidth = 100
            End If
        End If
        Return sngColumnWidth
    End Function

    ''' <summary>
    ''' Non-label width, used for every body column and row cell.
    ''' </summary>
    Friend Shared Overloads Function GetColumnWidth(IsUsingCollapsibleHeadings As Boolean,
                                                    ReportColumn As FENSALIX_Report_ColumnRow,
                                                    ReportViewColumn As FENSALIX_DataView_ColumnRow) As Single
        Return GetColumnWidth(IsUsingCollapsibleHeadings, ReportColumn, ReportViewColumn, False)
    End Function


    ''' <summary>
    ''' Non-matrix reports and matrix group-by columns reference the view column's field by its
    ''' cleaned name with spaces removed. Matrix statistic columns wrap the cleaned caption in their
    ''' aggregate function instead.
    ''' </summary>
    Protected Overridable Function GetFieldValueExpression(rowReportColumn As FENSALIX_Report_ColumnRow,
                                                           rowDataViewCol As FENSALIX_DataView_ColumnRow) As String
        If IsMatrixReport Then
            If Not rowReportColumn.MatrixAggregationTypeID.HasValue OrElse rowReportColumn.MatrixAggregationTypeID.GetValueOrDefault = MatrixAggregationType.NotSet Then

                Return CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(rowDataViewCol.DataViewColumnName.Replace(" ", "")))
            Else
                Dim strColumnName = CCCRDLLibrary.CleanColumnName(rowReportColumn.Caption)
                Dim strAggregateFunction = CCCSQLLanguageWriter.GetAggregateFunction(rowReportColumn.MatrixAggregationTypeID.GetValueOrDefault, DataFilteringType.ADO_NET_InMemory)
                Return CCCRDLLibrary.FormatFieldAggregateValueString(strAggregateFunction, strColumnName)
            End If
        Else
            Return CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(rowDataViewCol.DataViewColumnName.Replace(" ", "")))
        End If
    End Function

    ''' <summary>
    ''' Counts view columns whose report column has no heading level and is not hidden, ignoring
    ''' visibility and width. A result of 0 means no label, field or subtotal field rows are
    ''' written.
    ''' </summary>
    Protected Overridable Function GetNonGroupHeadingColumnsCount() As Integer
        Dim intNonHeadingColumnsCount As Integer = 0
        For Each rowDataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered 'DataView

            Dim rowReportColumn As FENSALIX_Report_ColumnRow =
                Report.Columns.FindByCaption(rowDataViewColumn.Caption)

            If rowReportColumn IsNot Nothing Then
                With rowReportColumn
                    If Not .ReportHeadingLevel.HasValue Then
                        If Not .IsHidden.GetValueOrDefault Then
                            intNonHeadingColumnsCount += 1
                        End If

                    End If
                End With
            End If


        Next
        Return intNonHeadingColumnsCount
    End Function
    ''' <summary>
    ''' Field rows grow to the largest positive ImageHeight among the view's columns, never below
    ''' 25; label rows are always 25. An image height of 60 gives 60.
    ''' </summary>
    Protected Overridable Function GetHeightToApply(IsFieldRow As Boolean) As String
        Dim strTablixHeight As String = CCCRDLLibrary.FormatMeasurementForRDL(25)
        If IsFieldRow Then
            '25 to 100 for now.
            Dim intHeight As Integer? = 25
            For Each rowDataViewColumn As FENSALIX_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered 'DataView
                Dim rowReportColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(rowDataViewColumn.Caption)

                If rowReportColumn IsNot Nothing Then
                    If rowReportColumn.ImageHeight.HasValue Then
                        If rowReportColumn.ImageHeight > 0 AndAlso intHeight.HasValue Then
                            If rowReportColumn.ImageHeight > intHeight Then
                                intHeight = rowReportColumn.ImageHeight
                            End If
                        End If
                    End If
                End If
            Next
            strTablixHeight = CCCRDLLibrary.FormatMeasurementForRDL(intHeight.Value)
        End If

        Return strTablixHeight
    End Function


    ''' <summary>
    ''' True only for an ordinary-layout headed report with groups and a positive totals setting
    ''' that also has a non-heading, non-hidden column. Columns are counted over all report columns,
    ''' whatever the view shows.
    ''' </summary>
    Protected Overridable Function ShouldAddSubTotalLabelRow() As Boolean
        Dim intNonHeadingColumnCount As Integer = 0
        If Not ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings Then
            If ReportRow.PaperHasHeading.GetValueOrDefault AndAlso
                    TableGroupCount > 0 Then
                If ReportRow.PaperShowTotalsOnHeading.HasValue Then
                    If ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault > 0 Then
                        For Each rowReportColumn As FENSALIX_Report_ColumnRow In Report.Columns.SelectOrdered("")
                            If Not rowReportColumn.ReportHeadingLevel.HasValue Then
                                If Not rowReportColumn.IsHidden.GetValueOrDefault Then
                                    intNonHeadingColumnCount += 1
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        End If

        Return (intNonHeadingColumnCount > 0)
    End Function

    ''' <summary>
    ''' Builds an RDL expression of the form CDec(CDec(IIF((D)=0, Z, N))/CDec(IIF((D)=0, 1, D))) *
    ''' 100. N and D are the numerator and denominator; Z is 1 when TreatDivideByZeroAs0 is set,
    ''' else 0. With N = 1 and D = 4 it yields 25; with D = 0 it yields 100 or 0.
    ''' </summary>
    Protected Overridable Function GetReportColumnPercentRDL(Col As ICCCAvailableColumn, AggFunc As Boolean, IncludeSuffix As Boolean) As String

        '1 way is to get the value and resum it like sum or avg
        '2 Other to get value for numerator and denomitor resum them. then create new percentage but this is hard for avg as we do not no row count.
        '2. is preffered
        ' Do 1

        Dim sql As CCCSQLLanguageFormatterADONET = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageFormatterADONET)()
        ' Multiple is 1, so the * 100 wrapper at the end is always applied.
        Dim Multiple As Integer = 1

        ' Col must be a FENSALIX_Report_ColumnRow in a report data set; otherwise TryCast
        ' gives Nothing and the next line fails.
        Dim column As FENSALIX_Report_ColumnRow = TryCast(Col, FENSALIX_Report_ColumnRow)

        Dim ReportDataSet As FENSALIXReportDataSet = TryCast(column.Table.DataSet, FENSALIXReportDataSet)
        Dim MultipleBy100 As Boolean = column.TreatDivideByZeroAs0.GetValueOrDefault

        ' The numerator and denominator types come from the data source definition entries named
        ' by the two expression texts.
        Dim NumColType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ReportDataSet.DataSourceDefinition.FindByColumnName(column.ColumnExpressionText).CodeDataType)
        Dim DenomColType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ReportDataSet.DataSourceDefinition.FindByColumnName(column.DenominatorColumnExpressionText).CodeDataType)
        Dim CalcColNumeratorAggregationTypeSuffix As String = ""
        Dim CalcColDenominatorAggregationTypeSuffix As String = ""

        ' The suffix is an underscore plus the aggregation type name in upper case, appended to
        ' the expression texts instead of the caption-based names.
        If IncludeSuffix Then
            CalcColNumeratorAggregationTypeSuffix = "_" & column.ColumnTotalAggregationTypeID.ToString.ToUpper
            CalcColDenominatorAggregationTypeSuffix = "_" & column.DenominatorColumnAggregationTypeID.ToString.ToUpper
        End If
        Dim strNumerator As String
        Dim strDenominator As String

        Dim stb As System.Text.StringBuilder

        ' With AggFunc both parts become aggregate calls, so ColumnAggregationTypeID and
        ' DenominatorColumnAggregationTypeID must have values because .Value is read. Without
        ' IncludeSuffix the columns are the caption plus __Numerator or __Denominator.
        If AggFunc Then
            Dim strNumeratorAggregateFunction = CCCSQLLanguageWriter.GetAggregateFunction(column.ColumnAggregationTypeID.Value, DataFilteringType.ADO_NET_InMemory)
            Dim strNumeratorColumnName As String
            If IncludeSuffix Then
                strNumeratorColumnName = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(sql, column.ColumnAggregationTypeID, column.ColumnExpressionText & CalcColNumeratorAggregationTypeSuffix, True, NumColType, column, False)
            Else
                strNumeratorColumnName = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(sql, column.ColumnAggregationTypeID, column.Caption & "__Numerator", True, NumColType, column, False)
            End If

            strNumerator = strNumeratorAggregateFunction & "(" & strNumeratorColumnName & ")"

            'Denominator
            Dim strDenominatorColumnAggregationFunction As String
            strDenominatorColumnAggregationFunction = CCCSQLLanguageWriter.GetAggregateFunction(column.DenominatorColumnAggregationTypeID.Value, DataFilteringType.ADO_NET_InMemory)
            Dim strDenominatorColumnName As String
            If IncludeSuffix Then
                strDenominatorColumnName = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(sql, column.DenominatorColumnAggregationTypeID, column.DenominatorColumnExpressionText & CalcColDenominatorAggregationTypeSuffix, True, DenomColType, column, False)
            Else
                strDenominatorColumnName = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(sql, column.DenominatorColumnAggregationTypeID, column.Caption & "__Denominator", True, DenomColType, column, False)
            End If
            strDenominator = strDenominatorColumnAggregationFunction & "(" & strDenominatorColumnName & ")"
        Else
            ' Without AggFunc, count-style totals or aggregations make the numerator 1, and
            ' count-style denominators make the denominator 1. Otherwise the caption-based columns
            ' are formatted, with Nothing replaced by empty text.
            If column.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.Count OrElse
                        column.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.CountDistinct Then
                strNumerator = "1"
            Else
                If column.ColumnAggregationTypeID.GetValueOrDefault = AggregateFunction.Count Then
                    strNumerator = "1"
                Else
                    strNumerator = sql.FormatDBObjectName(column.Caption & "__Numerator")
                    If strNumerator Is Nothing Then strNumerator = ""
                End If
            End If

            If column.DenominatorColumnAggregationTypeID.GetValueOrDefault = AggregateFunction.Count OrElse column.DenominatorColumnAggregationTypeID.GetValueOrDefault = AggregateFunction.CountDistinct Then
                strDenominator = "1"
            Else
                strDenominator = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(sql, column.DenominatorColumnAggregationTypeID, column.Caption & "__Denominator" & CalcColDenominatorAggregationTypeSuffix, True, DenomColType, column, False)
                If strDenominator Is Nothing Then strDenominator = ""
            End If
        End If

        'IIf(Denominator = 0, MultipleByZero, Numerator * 100)
        stb = New Text.StringBuilder()


        ' Numerator part: when the denominator is zero, Z takes the place of the numerator.
        stb.Append("CDec(")
        stb.Append("IIF(")
        stb.Append("(").Append(strDenominator).Append(")=0")
        stb.Append(", ")
        If MultipleBy100 Then
            stb.Append("1")
        Else
            stb.Append("0")
        End If
        stb.Append(", ")
        stb.Append(strNumerator)
        stb.Append(")")
        stb.Append(")")
        stb.Append("/")
        ' Denominator part: a zero denominator is replaced by 1, so the division never divides by
        ' zero.
        stb.Append("CDec(")
        stb.Append("IIF(")
        stb.Append("(").Append(strDenominator).Append(")=0")
        stb.Append(", 1, ")
        stb.Append(strDenominator)
        stb.Append(")")
        stb.Append(")")
        If Multiple <> 0 Then
            stb.Insert(0, "CDec(")
            stb.Append(") * 100 ")
        End If

        Return stb.ToString

    End Function

    ''' <summary>
    ''' With both filters: a User Filter (Datasource) heading and its text, a line break, then a
    ''' User Filter (Report) heading and its text. Either filter alone gets only its own section,
    ''' and neither gives User Filter: (None).
    ''' </summary>
    Public Shared Function GetFormattedFilterDescriptionForReportFooter(DataSourceFilter As String, ReportFilter As String) As String
        Dim sFilter As System.Text.StringBuilder

        sFilter = New System.Text.StringBuilder()

        If Len(DataSourceFilter) > 0 Then
            sFilter.AppendLine("User Filter (Datasource):")
            sFilter.Append(DataSourceFilter)
        End If

        ' The extra line break separates the report section only when a data source section
        ' precedes it.
        If Len(ReportFilter) > 0 AndAlso Len(DataSourceFilter) > 0 Then
            sFilter.Append(vbNewLine)
            sFilter.AppendLine("User Filter (Report):")
            sFilter.Append(ReportFilter)
        ElseIf Len(ReportFilter) > 0 Then
            sFilter.AppendLine("User Filter (Report):")
            sFilter.Append(ReportFilter)
        End If

        If sFilter.Length = 0 Then sFilter.Append("User Filter: (None)")

        Return sFilter.ToString
    End Function

    ''' <summary>
    ''' With both criteria: the User Criteria heading, the data source text, a line break, then the
    ''' report text with no second heading. Neither gives User Criteria: (None).
    ''' </summary>
    <Obsolete("No longer used by CAF")>
    Public Shared Function GetFormattedCriteriaDescriptionForReportFooter(DataSourceCriteria As String, ReportCriteria As String) As String
        Dim sCriteria As System.Text.StringBuilder

        sCriteria = New System.Text.StringBuilder()

        If Len(DataSourceCriteria) > 0 Then
            sCriteria.AppendLine("User Criteria:")
            sCriteria.Append(DataSourceCriteria)
        End If

        If Len(ReportCriteria) > 0 AndAlso Len(DataSourceCriteria) > 0 Then
            sCriteria.Append(vbNewLine)
            sCriteria.Append(ReportCriteria)
        ElseIf Len(ReportCriteria) > 0 Then
            sCriteria.AppendLine("User Criteria:")
            sCriteria.Append(ReportCriteria)
        End If

        If sCriteria.Length = 0 Then sCriteria.Append("User Criteria: (None)")

        Return sCriteria.ToString
    End Function


End Class
