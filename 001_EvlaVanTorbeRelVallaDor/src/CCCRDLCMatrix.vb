' Generates the RDL XML for a matrix: a tablix with row groups, column groups and aggregated
' statistic cells. The layout follows the report row's orientation. In vertical mode each
' statistic gets its own body row under the row groups. Otherwise each statistic gets its own body
' column under the column groups. The row and column hierarchies are built by a recursion that
' nests one TablixMember per group level. At the innermost level the statistic headers are
' attached, and the corner block is sized to match them. The body column, body row and header
' writers add their sizes to the shared sngWidthSoFar and sngHeightSoFar totals.
Imports System.Xml
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Relies on three arrays from the base class: MatrixColumnTable_GroupByRows supplies the row
''' groups, MatrixColumnTable_PivotRows the column groups and MatrixColumnTable_StatsRows the
''' aggregated values. Each entry is matched to its data view column by caption.
''' </summary>
Public Class CCCRDLCMatrix
    Inherits CCCRDLCTablix

#Region "RDL Matrix XML"

    ''' <summary>
    ''' True when the report row's orientation is VerticalStats, which stacks statistics as body
    ''' rows instead of body columns; a null orientation is read as the enum's default value.
    ''' </summary>
    Protected Overridable ReadOnly Property IsVertical() As Boolean
        Get

            Return ReportRow.MatrixOrientationID.GetValueOrDefault() = MatrixOrientation.VerticalStats
        End Get
    End Property

    ''' <summary>
    ''' Holds only when there is exactly one statistic and the report row asks for it; with zero or
    ''' several statistics the labels are always shown.
    ''' </summary>
    Protected Overridable ReadOnly Property HideMatrixStatColumnLabelWhenOnlyOneStat() As Boolean
        Get
            ' The exact-one test means a flag left on for a multi-statistic matrix is ignored
            ' rather than hiding every label.
            If Me.MatrixColumnTable_StatsRows.Length = 1 Then
                Return ReportRow.HideMatrixStatColumnLabelWhenOnlyOneStat.GetValueOrDefault()
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Vertical layouts have a single body column; horizontal ones have one per statistic, e.g.
    ''' three stats give 3.
    ''' </summary>
    Protected Overrides Function CalculateTablixHierarchy_ColumnHierarchy(ReportWidth As Single) As Integer
        If IsVertical Then
            Return 1

        Else
            CalculateTablixHierarchy_ColumnHierarchy = MatrixColumnTable_StatsRows.Length
        End If
    End Function

    ''' <summary>
    ''' The corner is emitted before the base body output, so its size must already agree with the
    ''' header levels written later by the hierarchy methods.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody(xmlWriter As XmlWriter)
        WriteTablix_TablixCorner(xmlWriter)

        MyBase.WriteTablixBody(xmlWriter)
    End Sub

    ''' <summary>
    ''' Row groups become nested TablixMembers starting from the outermost level;
    ''' RemainingGroupCount Length - 1 makes the recursion descend through every group.
    ''' </summary>
    Protected Overrides Sub WriteTablixRowHierarchy(ByVal xmlWriter As XmlWriter)
        With xmlWriter
            .WriteStartElement("TablixRowHierarchy")
            .WriteStartElement("TablixMembers")
            If MatrixColumnTable_GroupByRows.Length > 0 Then
                WriteTablixHierarchy_TablixMemberRow(xmlWriter, False, MatrixColumnTable_GroupByRows.Length - 1)
            Else
                ' With no row groups, a vertical matrix still needs one row member per statistic,
                ' so the statistic headers sit directly in this TablixMembers.
                If IsVertical Then
                    WriteTablix_HierarchyStatsColumns(xmlWriter)
                Else
                    ' A horizontal matrix without row groups has a single body row, which needs
                    ' exactly one static member with no group.
                    .WriteStartElement("TablixMember")
                    .WriteElementString("DataElementOutput", "Output")
                    .WriteEndElement()
                End If

            End If
            .WriteEndElement()
            .WriteEndElement()
        End With

    End Sub


    ''' <summary>
    ''' Column groups are always written through the recursion, starting at the outermost pivot with
    ''' RemainingGroupCount = PivotRows.Length - 1.
    ''' </summary>
    Protected Overrides Sub WriteTablixColumnHierarchy(ByVal xmlWriter As XmlWriter)
        With xmlWriter
            .WriteStartElement("TablixColumnHierarchy")
            .WriteStartElement("TablixMembers")

            WriteTablixHierarchy_TablixMemberRow(xmlWriter, True, MatrixColumnTable_PivotRows.Length - 1)

            .WriteEndElement()
            .WriteEndElement()

        End With

    End Sub

    ''' <summary>
    ''' Writes one group level and, through WriteTablixHierarchy_TablixHeader, every level inside
    ''' it. RemainingGroupCount counts down to 0 at the innermost group.
    ''' </summary>
    Protected Overridable Sub WriteTablixHierarchy_TablixMemberRow(xmlWriter As XmlWriter, IsColumnHierarchy As Boolean, RemainingGroupCount As Integer)

        With xmlWriter
            ' GroupCount turns the countdown into an array index; with 3 pivots, Remaining 2 gives
            ' index 0 (outermost) and Remaining 0 gives index 2 (innermost).
            Dim GroupCount As Integer
            If IsColumnHierarchy Then
                GroupCount = MatrixColumnTable_PivotRows.Length - RemainingGroupCount - 1
            Else
                GroupCount = MatrixColumnTable_GroupByRows.Length - RemainingGroupCount - 1
            End If

            .WriteStartElement("TablixMember")



            ' Group, SortExpressions and TablixHeader are written in this order inside the member;
            ' the header call also closes out the nesting for deeper levels.
            WriteTablixHierarchy_GroupSection_WithHeading_GroupSection(xmlWriter, IsColumnHierarchy, GroupCount)

            WriteTablixHierarchy_GroupSection_WithHeading_SortExpressionSection(xmlWriter, IsColumnHierarchy, GroupCount)

            WriteTablixHierarchy_TablixHeader(xmlWriter, IsColumnHierarchy, RemainingGroupCount)


            .WriteElementString("DataElementOutput", "Output")
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Groups on the data view column whose caption matches the report column. Spaces are stripped
    ''' and the name is cleaned so it matches the dataset field name used elsewhere.
    ''' </summary>
    Protected Sub WriteTablixHierarchy_GroupSection_WithHeading_GroupSection(xmlWriter As XmlWriter, IsColumnHierarchy As Boolean, GroupCount As Integer)
        Dim strDataViewColumn As String = String.Empty


        If IsColumnHierarchy Then
            strDataViewColumn = CCCRDLLibrary.CleanColumnName(Me.ViewForReport.Columns.FindByCaption(MatrixColumnTable_PivotRows(GroupCount).Caption).DataViewColumnName.Replace(" ", ""))
        Else
            strDataViewColumn = CCCRDLLibrary.CleanColumnName(Me.ViewForReport.Columns.FindByCaption(MatrixColumnTable_GroupByRows(GroupCount).Caption).DataViewColumnName.Replace(" ", ""))
        End If

        With xmlWriter
            .WriteStartElement("Group")
            If IsColumnHierarchy Then
                ' The name combines the hierarchy kind, the field and GetRDLSuffix(), keeping
                ' group names distinct between the row and column hierarchies and across generated
                ' tablixes.
                .WriteAttributeString("Name", String.Format("GroupColumnHierarcy{0}", strDataViewColumn) & GetRDLSuffix())
            Else

                .WriteAttributeString("Name", String.Format("GroupRowHierarcy{0}", strDataViewColumn) & GetRDLSuffix())
            End If
            .WriteStartElement("GroupExpressions")
            .WriteElementString("GroupExpression", CCCRDLLibrary.FormatFieldValueString(strDataViewColumn))

            .WriteEndElement()


            .WriteEndElement()
        End With


    End Sub

    ''' <summary>
    ''' Sorts each group by the same field it groups on. No Direction element is written, so the RDL
    ''' default order applies.
    ''' </summary>
    Protected Sub WriteTablixHierarchy_GroupSection_WithHeading_SortExpressionSection(xmlWriter As XmlWriter, IsColumnHierarchy As Boolean, GroupCount As Integer)

        Dim strDataViewColumn As String = String.Empty


        If IsColumnHierarchy Then
            strDataViewColumn = CCCRDLLibrary.CleanColumnName(Me.ViewForReport.Columns.FindByCaption(MatrixColumnTable_PivotRows(GroupCount).Caption).DataViewColumnName.Replace(" ", ""))
        Else
            strDataViewColumn = CCCRDLLibrary.CleanColumnName(Me.ViewForReport.Columns.FindByCaption(MatrixColumnTable_GroupByRows(GroupCount).Caption).DataViewColumnName.Replace(" ", ""))
        End If

        With xmlWriter
            ' The field lookup is repeated here rather than shared with the group section, so both
            ' must stay in step if the naming rule changes.
            .WriteStartElement("SortExpressions")
            .WriteStartElement("SortExpression")
            .WriteElementString("Value", CCCRDLLibrary.FormatFieldValueString(strDataViewColumn))


            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes the header cell for one group level. It then either recurses into the next level or,
    ''' at the innermost level, attaches the statistic headers that belong under it.
    ''' </summary>
    Protected Overridable Sub WriteTablixHierarchy_TablixHeader(xmlWriter As XmlWriter, IsColumnHierarchy As Boolean, RemainingGroupCount As Integer)

        With xmlWriter

            Dim ReportColumn As CCC_Report_ColumnRow
            Dim DataViewColumn As CCC_DataView_ColumnRow
            Dim TextBoxName As String
            Dim ValueExpression As String
            ' Column group headers have a fixed height of 25 and add to sngHeightSoFar; row group
            ' headers take the column's computed width and add to sngWidthSoFar.
            If IsColumnHierarchy Then
                ReportColumn = Me.MatrixColumnTable_PivotRows(MatrixColumnTable_PivotRows.Length - RemainingGroupCount - 1)
                DataViewColumn = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)

                ' The text box name is cleaned without first removing spaces, while the value
                ' expression strips spaces before cleaning, so the two may differ for captions
                ' with spaces.
                TextBoxName = String.Format("txtPivot{0}", CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName))
                ValueExpression = CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName.Replace(" ", "")))

                .WriteStartElement("TablixHeader")
                .WriteElementString("Size", CCCRDLLibrary.FormatMeasurementForRDL(25))
                sngHeightSoFar += 25


                WriteTablix_CellContentsBlock(xmlWriter, ReportColumn, TextBoxName, ValueExpression)

                .WriteEndElement()
            ElseIf MatrixColumnTable_GroupByRows.Length > 0 Then

                ' Uses the same level index formula as WriteTablixHierarchy_TablixMemberRow so the
                ' header matches the group it sits in.
                ReportColumn = MatrixColumnTable_GroupByRows(MatrixColumnTable_GroupByRows.Length - RemainingGroupCount - 1)
                DataViewColumn = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)

                TextBoxName = String.Format("txtPivot{0}", CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName))
                ValueExpression = CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName.Replace(" ", "")))

                .WriteStartElement("TablixHeader")
                Dim sngColumnWidth As Single = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, DataViewColumn)
                .WriteElementString("Size", CCCRDLLibrary.FormatMeasurementForRDL(sngColumnWidth))
                sngWidthSoFar += sngColumnWidth

                WriteTablix_CellContentsBlock(xmlWriter, ReportColumn, TextBoxName, ValueExpression)

                .WriteEndElement()
            End If
            ' Only the innermost level carries statistic headers; every outer level instead wraps
            ' the next level in its own TablixMembers.
            If RemainingGroupCount = 0 Then
                If IsColumnHierarchy Then
                    If Not IsVertical Then
                        If Me.MatrixColumnTable_StatsRows.Length > 0 Then
                            .WriteStartElement("TablixMembers")

                            ' With one hidden label, a single header-less member still has to
                            ' exist so the column hierarchy has a leaf for the one statistic body
                            ' column.
                            If HideMatrixStatColumnLabelWhenOnlyOneStat Then
                                .WriteStartElement("TablixMember")
                                .WriteElementString("KeepTogether", "true")
                                .WriteEndElement()
                            Else
                                ' Horizontal mode gives one leaf member per statistic; each header
                                ' shows the caption as literal text rather than a field value.
                                For intStat As Integer = 0 To MatrixColumnTable_StatsRows.Length - 1
                                    .WriteStartElement("TablixMember")
                                    .WriteStartElement("TablixHeader")
                                    .WriteElementString("Size", CCCRDLLibrary.FormatMeasurementForRDL(25))


                                    ReportColumn = Me.MatrixColumnTable_StatsRows(intStat)
                                    DataViewColumn = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                                    TextBoxName = String.Format("txtPivot{0}", CCCRDLLibrary.CleanColumnName(DataViewColumn.Caption))
                                    ValueExpression = DataViewColumn.Caption

                                    WriteTablix_CellContentsBlock(xmlWriter, ReportColumn, TextBoxName, ValueExpression)

                                    .WriteEndElement()
                                    .WriteElementString("KeepTogether", "true")
                                    .WriteEndElement()
                                Next
                                ' Added once after the loop because all statistic labels share a
                                ' single header row; e.g. two pivots plus labels give 25 + 25 + 25
                                ' = 75.
                                sngHeightSoFar += 25
                            End If


                            .WriteEndElement()
                        End If


                    End If
                Else

                    ' In vertical mode the statistic headers hang below the innermost row group,
                    ' giving one body row per statistic within each group instance.
                    If IsVertical Then
                        WriteTablix_HierarchyStatsColumns(xmlWriter)

                    End If

                End If
            Else
                'recursive call
                .WriteStartElement("TablixMembers")
                ' Each call lowers RemainingGroupCount by one, so the nesting ends after exactly
                ' one member per group level.
                WriteTablixHierarchy_TablixMemberRow(xmlWriter, IsColumnHierarchy, RemainingGroupCount - 1)
                .WriteEndElement()

            End If
        End With

    End Sub

    ''' <summary>
    ''' Writes the row members for statistics in vertical mode, either directly in the row hierarchy
    ''' or nested under the innermost row group.
    ''' </summary>
    Protected Overridable Sub WriteTablix_HierarchyStatsColumns(xmlWriter As XmlWriter)
        With xmlWriter
            Dim ReportColumn As CCC_Report_ColumnRow
            Dim DataViewColumn As CCC_DataView_ColumnRow
            Dim TextBoxName As String
            Dim ValueExpression As String
            If Me.MatrixColumnTable_StatsRows.Length > 0 Then


                ' Under a row group the members need their own TablixMembers wrapper; without row
                ' groups the caller has already opened one.
                If MatrixColumnTable_GroupByRows.Length > 0 Then
                    .WriteStartElement("TablixMembers")
                End If


                ' A single member without a header keeps one body row for the one statistic while
                ' dropping the label column.
                If HideMatrixStatColumnLabelWhenOnlyOneStat Then
                    .WriteStartElement("TablixMember")
                    .WriteElementString("KeepTogether", "true")
                    .WriteEndElement()
                Else

                    Dim sngColumnWidth As Single

                    ' All statistic labels share one header column, so every header gets the
                    ' widest statistic width. For example, widths 1, 2.5 and 1.5 give 2.5 for each
                    ' header.
                    Dim sngMaxColumnWidth As Single = 0
                    For intStat As Integer = 0 To MatrixColumnTable_StatsRows.Length - 1
                        ReportColumn = Me.MatrixColumnTable_StatsRows(intStat)
                        DataViewColumn = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                        sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, DataViewColumn)
                        If sngMaxColumnWidth < sngColumnWidth Then
                            sngMaxColumnWidth = sngColumnWidth
                        End If

                    Next

                    For intStat As Integer = 0 To MatrixColumnTable_StatsRows.Length - 1
                        .WriteStartElement("TablixMember")
                        .WriteStartElement("TablixHeader")

                        ReportColumn = Me.MatrixColumnTable_StatsRows(intStat)
                        DataViewColumn = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                        TextBoxName = String.Format("txtPivot{0}", CCCRDLLibrary.CleanColumnName(DataViewColumn.Caption))
                        ValueExpression = DataViewColumn.Caption
                        .WriteElementString("Size", CCCRDLLibrary.FormatMeasurementForRDL(sngMaxColumnWidth))

                        WriteTablix_CellContentsBlock(xmlWriter, ReportColumn, TextBoxName, ValueExpression)

                        .WriteEndElement()
                        .WriteElementString("KeepTogether", "true")
                        .WriteEndElement()
                    Next
                    ' The shared column counts toward the total width once, not once per
                    ' statistic.
                    sngWidthSoFar += sngMaxColumnWidth
                End If
                If MatrixColumnTable_GroupByRows.Length > 0 Then
                    .WriteEndElement()

                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Spans of 0 mean neither RowSpan nor ColSpan is written, which is the normal single-cell
    ''' case.
    ''' </summary>
    Protected Sub WriteTablix_CellContentsBlock(xmlWriter As XmlWriter, ReportColumn As CCC_Report_ColumnRow, TextboxName As String, ValueExpression As String)
        WriteTablix_CellContentsBlock(xmlWriter, ReportColumn, TextboxName, ValueExpression, 0, 0)
    End Sub


    ''' <summary>
    ''' Shared by headers and the corner to emit a CellContents with one text box. Spans are written
    ''' only when greater than 1.
    ''' </summary>
    Protected Overridable Sub WriteTablix_CellContentsBlock(xmlWriter As XmlWriter, ReportColumn As CCC_Report_ColumnRow, TextboxName As String, ValueExpression As String, RowSpan As Integer, ColSpan As Integer)

        With xmlWriter

            .WriteStartElement("CellContents")
            With xmlWriter

                .WriteStartElement("Textbox")
                .WriteAttributeString("Name", CCCRDLLibrary.CleanColumnName(TextboxName))
                .WriteElementString("CanGrow", "true")
                .WriteElementString("KeepTogether", "true")
                WriteTablixBody_Paragraphs(xmlWriter, ValueExpression, 0, False, ReportColumn, False, False, Nothing)
                ' The corner passes Nothing for the column, so it receives only a padding style of
                ' 3 instead of the column's formatting.
                If ReportColumn IsNot Nothing Then
                    WriteTablixBody_TextBoxStyle(xmlWriter, False, ReportColumn, False, False, 0, Nothing)
                Else
                    .WriteStartElement("Style")
                    CCCRDLLibrary.WritePaddingSection(xmlWriter, 3)
                    .WriteEndElement()
                End If


                .WriteEndElement()

            End With
            If RowSpan > 1 Then
                .WriteElementString("RowSpan", RowSpan.ToString)
            End If
            If ColSpan > 1 Then
                .WriteElementString("ColSpan", ColSpan.ToString)
            End If

            .WriteEndElement()

        End With


    End Sub
    ''' <summary>
    ''' Writes an empty member list, then closes one more element than it opens, so the caller must
    ''' have opened the enclosing element first.
    ''' </summary>
    Protected Overridable Sub WriteTablixColumnHierarchy_TablixRow_TablixRows(xmlWriter As XmlWriter, IsPivotColumn As Boolean)


        With xmlWriter
            .WriteStartElement("TablixMembers")
            .WriteElementString("TablixMember", "")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Emits the top-left block over the row header columns and above the column header rows. It is
    ''' skipped when there are no header columns to cover.
    ''' </summary>
    Protected Overridable Sub WriteTablix_TablixCorner(xmlWriter As XmlWriter)
        ' Skipped for horizontal matrices with no row groups, and for vertical ones whose only
        ' header column is a hidden statistic label, since either would give zero corner columns.
        If IsVertical OrElse Me.MatrixColumnTable_GroupByRows.Length <> 0 Then
            If Not IsVertical OrElse Not HideMatrixStatColumnLabelWhenOnlyOneStat OrElse Me.MatrixColumnTable_GroupByRows.Length <> 0 Then
                With xmlWriter
                    ' Vertical mode counts corner columns as groups plus the label column and
                    ' corner rows as pivots. Horizontal mode counts groups as columns and pivots
                    ' plus the label row as rows. A hidden label drops the extra one.
                    Dim intNumberOfColumnCorners As Integer = 1
                    Dim intNumberOfRowCorners As Integer = 1
                    If IsVertical Then
                        If HideMatrixStatColumnLabelWhenOnlyOneStat Then
                            intNumberOfColumnCorners = Me.MatrixColumnTable_GroupByRows.Length
                        Else
                            intNumberOfColumnCorners = Me.MatrixColumnTable_GroupByRows.Length + 1
                        End If
                        intNumberOfRowCorners = MatrixColumnTable_PivotRows.Length
                    Else
                        intNumberOfColumnCorners = Me.MatrixColumnTable_GroupByRows.Length
                        If HideMatrixStatColumnLabelWhenOnlyOneStat Then
                            intNumberOfRowCorners = Me.MatrixColumnTable_PivotRows.Length
                        Else
                            intNumberOfRowCorners = Me.MatrixColumnTable_PivotRows.Length + 1
                        End If
                    End If


                    .WriteStartElement("TablixCorner")

                    .WriteStartElement("TablixCornerRows")
                    'start the first row
                    .WriteStartElement("TablixCornerRow")

                    'write the first column
                    .WriteStartElement("TablixCornerCell")
                    ' One text box spans the whole corner. For example, a horizontal matrix with 2
                    ' row groups, 1 pivot and 3 statistics gets RowSpan 2 and ColSpan 2.
                    WriteTablix_CellContentsBlock(xmlWriter, Nothing,
                                                  "txtTablixCorner",
                                                  "", intNumberOfRowCorners, intNumberOfColumnCorners)
                    .WriteEndElement()
                    ' The cells covered by the span are still written as empty placeholders, so
                    ' the first row has as many cells as there are corner columns.
                    If intNumberOfColumnCorners > 1 Then
                        For columncorner As Integer = 1 To intNumberOfColumnCorners - 1
                            .WriteElementString("TablixCornerCell", "")
                        Next

                    End If
                    'close the first row
                    .WriteEndElement()

                    ' Every later corner row is made entirely of empty placeholders covered by the
                    ' first cell's RowSpan.
                    If intNumberOfRowCorners > 1 Then
                        'now write the blank lines below the first line
                        For blankRowCorners As Integer = 1 To intNumberOfRowCorners - 1
                            .WriteStartElement("TablixCornerRow")
                            'now do the blank corner columns
                            For blankColumnCorners As Integer = 0 To intNumberOfColumnCorners - 1
                                .WriteElementString("TablixCornerCell", "")
                            Next
                            'close that row
                            .WriteEndElement()

                        Next
                    End If

                    .WriteEndElement()

                    .WriteEndElement()
                End With

            End If
        End If

    End Sub

    ''' <summary>
    ''' Defines the body column widths and sets sngWidthSoFar to their total, replacing rather than
    ''' adding to any earlier value.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody_TablixColumns(ByVal xmlWriter As XmlWriter)

        Dim sngColumnWidth As Single = 0
        Dim sngTotalColumnWidth As Single
        With xmlWriter
            ' Vertical mode has one body column whose width is the largest of all pivot and
            ' statistic widths, so no header or value is narrower than it needs.
            If IsVertical Then
                For Each ReportColumn As CCC_Report_ColumnRow In MatrixColumnTable_PivotRows
                    Dim DataViewColumn As CCC_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                    sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, DataViewColumn)
                    If sngColumnWidth > sngTotalColumnWidth Then
                        sngTotalColumnWidth = sngColumnWidth
                    End If
                Next

                For Each ReportColumn As CCC_Report_ColumnRow In MatrixColumnTable_StatsRows
                    Dim DataViewColumn As CCC_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                    sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, DataViewColumn)
                    If sngColumnWidth > sngTotalColumnWidth Then
                        sngTotalColumnWidth = sngColumnWidth
                    End If
                Next
                .WriteStartElement("TablixColumn")
                .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(sngTotalColumnWidth))
                .WriteEndElement()


            Else


                ' Horizontal mode writes one column per statistic, in the same order that
                ' WriteTablixBody_TablixRows writes the cells, and sums their widths.
                For Each ReportColumn As CCC_Report_ColumnRow In MatrixColumnTable_StatsRows
                    Dim DataViewColumn As CCC_DataView_ColumnRow = ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                    sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, ReportColumn, DataViewColumn)
                    sngTotalColumnWidth += sngColumnWidth
                    .WriteStartElement("TablixColumn")
                    .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(sngColumnWidth))
                    .WriteEndElement()
                Next


            End If
        End With


        ' Header widths added later by WriteTablixHierarchy_TablixHeader and
        ' WriteTablix_HierarchyStatsColumns accumulate on top of this value.
        sngWidthSoFar = sngTotalColumnWidth
    End Sub
    ''' <summary>
    ''' Body cells hold aggregates of each statistic's field. Vertical mode writes one 25-high row
    ''' per statistic; horizontal mode writes one row containing every statistic.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody_TablixRows(ByVal xmlWriter As XmlWriter)
        With xmlWriter
            If IsVertical Then
                For Each ReportColumn As CCC_Report_ColumnRow In Me.MatrixColumnTable_StatsRows
                    Dim DataViewColumn As CCC_DataView_ColumnRow = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                    Dim FieldName As String = CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName.Replace(" ", ""))
                    ' The aggregate function comes from the column's MatrixAggregationTypeID for
                    ' in-memory ADO.NET filtering and wraps the cleaned, space-free field name.
                    Dim FieldExpression As String = CCCRDLLibrary.FormatFieldAggregateValueString(DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(ReportColumn.MatrixAggregationTypeID, DataFilteringType.ADO_NET_InMemory), FieldName)


                    .WriteStartElement("TablixRow")
                    .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25))
                    ' Height grows by 25 per statistic here, e.g. three statistics add 75.
                    sngHeightSoFar += 25


                    .WriteStartElement("TablixCells")


                    Me.WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtStats{0}", FieldName), FieldExpression, 0, 0, True, ReportColumn, False, ReportColumn.ColumntoCopyFrom)

                    .WriteEndElement()


                    .WriteEndElement()
                Next
            Else
                ' A single body row carries one cell per statistic, matching the TablixColumn
                ' entries written in horizontal mode.
                .WriteStartElement("TablixRow")
                .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25))
                sngHeightSoFar += 25
                .WriteStartElement("TablixCells")

                For Each ReportColumn As CCC_Report_ColumnRow In Me.MatrixColumnTable_StatsRows
                    Dim DataViewColumn As CCC_DataView_ColumnRow = Me.ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
                    Dim FieldName As String = CCCRDLLibrary.CleanColumnName(DataViewColumn.DataViewColumnName.Replace(" ", ""))
                    Dim FieldExpression As String = CCCRDLLibrary.FormatFieldAggregateValueString(DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(ReportColumn.MatrixAggregationTypeID, DataFilteringType.ADO_NET_InMemory), FieldName)



                    Me.WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtStats{0}", FieldName), FieldExpression, 0, 0, True, ReportColumn, False, ReportColumn.ColumntoCopyFrom)


                Next

                .WriteEndElement()


                .WriteEndElement()

            End If
        End With


    End Sub

#End Region


End Class
