Imports System.Xml
Imports System.Web

''' <summary>
''' Tablix for one group level of a grouped report. Each report column with a heading level becomes
''' a pair of tablix columns, caption then data. The pairs wrap into rows once a row holds as many
''' columns as fit the page, and one trailing filler column is always added.
''' </summary>
Public Class CCCRDLCTablix_GroupTablix
    Inherits CCCRDLCTablix

#Region "Constructors (+Finalize) -------------------------------------------------------------------------------------------"

    Public Sub New()

        MyBase.New

    End Sub

#End Region 'Constructors (+Finalize) ------------------------------------------------------------------------------------------------------------------------------------------------------------------------

#Region "Properties -------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------"

    Public Property GroupLevel As Integer = 1
    Public Property TableWidth As Single
    Protected Overridable Property GroupColumnList As FENSALIX_Report_ColumnRow()
    Public Property ParentColumnWidthList As System.Collections.ArrayList = Nothing

    Private m_sngMainTablixWidthNotIncludingBlankColumn As Single?
    Private m_ColumnHierarchy_ColumnCount As Integer
    Private m_TextBoxCount As Integer = 0

    Public ReadOnly Property MainTablixWidthNotIncludingBlankColumn As Single?
        Get
            Return m_sngMainTablixWidthNotIncludingBlankColumn
        End Get
    End Property

    Protected Overrides Property ColumnHierarchy_ColumnCount As Integer
        Get
            Return m_ColumnHierarchy_ColumnCount
        End Get
        Set(value As Integer)
            m_ColumnHierarchy_ColumnCount = value
        End Set
    End Property

    Protected Overrides Property TextBoxCount As Integer
        Get
            Return m_TextBoxCount
        End Get
        Set(value As Integer)
            m_TextBoxCount = value
        End Set
    End Property

#End Region 'Properties --------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

#Region "CCCRDLCTablix Overrides ---------------------------------------------------------------------------------------------------------------------------------------------------------------------"

    Public Overridable Sub InitialiseGroupTablix(dstReport As FENSALIXReportDataSet, dstUserViewForReport As FENSALIXDataViewDataSet, dstUserViewForReportDataSource As FENSALIXDataViewDataSet,
                                                 intTableGroupCount As Integer, strDefaultFontName As String, decDefaultFontSize As Decimal?, slgReportWidth As Single, lstColumnFormatExpressions As CCCRDLColumnFormatList,
                                                 intGroupLevel As Integer, sngWidthSoFar As Single)

        ' The base set-up runs first with a zero width, and the group values below are then set on
        ' top of it. GroupLevel is assigned before GroupColumnList because the column selection is
        ' made for that level.
        Me.InitialiseTable(dstReport, dstUserViewForReport, dstUserViewForReportDataSource, intTableGroupCount, strDefaultFontName, decDefaultFontSize, slgReportWidth, lstColumnFormatExpressions, 0.0F, False)
        Me.GroupLevel = intGroupLevel
        Me.GroupColumnList = Me.Report.Columns.SelectVisibleOrdered(dstUserViewForReport, Me.GroupLevel, Me.TableGroupCount).ToArray
        Me.TableWidth = sngWidthSoFar
        ' Level 1 starts at txtbox1000 and level 2 at txtbox2000. This keeps the filler text box
        ' names of different levels apart as long as one table adds fewer than 1000 of them.
        Me.m_TextBoxCount = CInt(1000 * Me.GroupLevel)    'Different starting value to allow recalculation of column widths & rows after initial pass

        ' Stays Nothing until WriteTablixBody_TablixColumns records the width of the columns it
        ' wrote.
        m_sngMainTablixWidthNotIncludingBlankColumn = Nothing

    End Sub

    Public Overrides Sub WriteTablixDataRegion(xmlWriter As XmlWriter, ReportWidth As Single)

        ' A paper indent on the report row, when present, replaces the inherited left indent
        ' before any width is worked out.
        If Me.ReportRow.PaperIndent IsNot Nothing Then
            Me.LeftIndentSize = Me.ReportRow.PaperIndent.GetValueOrDefault
        End If

        ' With no group columns nothing is written, not even an empty Tablix element.
        If GroupColumnList IsNot Nothing AndAlso GroupColumnList.Length > 0 Then
            ' Must run before the body is written. The column and row writers stop at this count
            ' and read the ShouldWriteEmptyColumn flag it may raise.
            Me.ColumnHierarchy_ColumnCount = CalculateTablixHierarchy_ColumnHierarchy(ReportWidth)
            With xmlWriter
                .WriteStartElement("Tablix")

                With xmlWriter
                    ' Level 1 gives "Tablix2" plus the suffix, and level 2 gives "Tablix3".
                    .WriteAttributeString("Name", String.Format("Tablix{0}", (GroupLevel + 1).ToString) & GetRDLSuffix)
                End With
                ' The body must come before the row hierarchy. Writing the rows sets
                ' RowHierarchy_RowCount, which the row hierarchy uses for its member count.
                WriteTablixBody(xmlWriter)
                WriteTablixColumnHierarchy(xmlWriter)
                WriteTablixRowHierarchy(xmlWriter)
                WriteDataSetNameElement(xmlWriter)
                WriteGroupTableStyle(xmlWriter)

                .WriteEndElement()
            End With
        End If

    End Sub

    Protected Overrides Sub WriteTablixRowHierarchy(xmlWriter As XmlWriter)

        ' <TablixRowHierarchy>
        With xmlWriter
            .WriteStartElement("TablixRowHierarchy")

            ' <TablixMembers>
            .WriteStartElement("TablixMembers")

            With xmlWriter
                Me.WriteTablixRowHierarchy_GroupSection(xmlWriter)
            End With

            ' </TablixMembers>
            .WriteEndElement()
            ' </TablixRowHierarchy>
            .WriteEndElement()
        End With

    End Sub

    Protected Overrides Sub WriteTablixRowHierarchy_GroupSection(xmlWriter As XmlWriter)
        ' Group tables always use the form without a heading row.
        Me.WriteTablixRowHierarchy_GroupSection_WithNoHeading(xmlWriter)
    End Sub

    Protected Overrides Sub WriteTablixRowHierarchy_GroupSection_WithNoHeading(xmlWriter As XmlWriter)

        ' <TablixMember>
        ' <Visibility>
        ' <Hidden>true</Hidden>
        ' <ToggleItem>ToggleOrderBy</ToggleItem>
        ' </Visibility>
        ' </TablixMember>
        ' <TablixMember>
        ' <Group Name="Group1" />
        ' </TablixMember>
        With xmlWriter
            ' One empty member per tablix row. The count comes from the body pass, so the two
            ' always match.
            For intRowCount As Integer = 0 To Me.RowHierarchy_RowCount - 1
                .WriteElementString("TablixMember", "")
            Next

        End With
    End Sub

    ''' <summary>
    ''' Returns how many tablix columns fit, two per heading column (caption plus data). Columns are
    ''' taken in order until the running width plus indent passes ReportWidth. The pair that
    ''' overflows is dropped unless it is the first, which is kept even though it runs past the
    ''' edge. Example: ReportWidth 500 with pairs of 200, 200 and 150 reaches 550 on the third, so
    ''' it returns 4 with 400 used. With no heading columns it returns 2.
    ''' </summary>
    Protected Overrides Function CalculateTablixHierarchy_ColumnHierarchy(ReportWidth As Single) As Integer

        Dim sngWidthSoFar As Single = 0.0F
        Dim sngColumnWidth As Single = 0.0F
        Dim intColumnCount As Integer = 0
        For Each rowColumn As FENSALIX_Report_ColumnRow In Me.GroupColumnList

            If rowColumn.ReportHeadingLevel IsNot Nothing Then
                Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = Me.ViewForReport.Columns.FindByCaption(rowColumn.Caption)
                ' A pair's width is its caption width plus its data width.
                sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowColumn, rowDataViewColumn, True) +
                                    CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowColumn, rowDataViewColumn)

                intColumnCount += 2
                sngWidthSoFar += sngColumnWidth
                'Add left indent size for group table
                Dim decIndent As Decimal = (Me.LeftIndentSize * Me.TableGroupCount) * Me.CMToPointRate
                ' The top-level table is not indented, so the full width is available to it.
                If Me.GroupLevel = 1 Then decIndent = 0
                If sngWidthSoFar + decIndent > ReportWidth Then
                    ' We've passed the end of the page.
                    If intColumnCount <= 2 Then
                        ' We couldn't fit even 1 occurrence of the table on the page and we have to
                        ' include every column.
                        ' RDL cannot handle subreports that overflow the page, so just have to let
                        ' it go over the edge.
                        ' ... Actually, we may be able to cope with the column group but the text
                        ' boxes will overlap the reporting area in the pseudo report layout viewer
                        ' in the designer, but once exported will appear correctly.
                    Else
                        ' We could fit at least one occurrence of the table on the page.
                        ' Take out the last column added.
                        sngWidthSoFar -= sngColumnWidth
                        intColumnCount -= 2
                    End If

                    ' No more columns can be added.
                    Exit For
                End If
            End If
        Next

        ' Add in any column group columns NOT represented by a report column.
        If intColumnCount = 0 Then
            Return 2
        Else
            Dim decTotalIndent As Decimal = (Me.LeftIndentSize * Me.TableGroupCount) * Me.CMToPointRate
            If Me.GroupLevel = 1 Then decTotalIndent = 0
            ' Room left against TableWidth (not ReportWidth) raises the flag that adds a blank
            ' cell to each row for the filler column.
            If sngWidthSoFar + decTotalIndent < Me.TableWidth Then
                Me.ShouldWriteEmptyColumn = True
            End If

            Return intColumnCount
        End If

    End Function

    ''' <summary>
    ''' Writes one caption column and one data column per heading column, up to
    ''' ColumnHierarchy_ColumnCount. It then writes exactly one trailing column, either filler or
    ''' zero width, so the column count is always that count plus one.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody_TablixColumns(xmlWriter As XmlWriter)

        Dim intColumnCount As Integer = 0
        Dim decIndent As Decimal = 0.0

        Dim sngWidthSoFar As Single = 0.0F
        Dim sngBlankColumnWidth As Single
        For Each rowColumn As FENSALIX_Report_ColumnRow In Me.GroupColumnList

            If rowColumn.ReportHeadingLevel IsNot Nothing Then
                Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = Me.ViewForReport.Columns.FindByCaption(rowColumn.Caption)

                ' Same as intColumnCount >= ColumnHierarchy_ColumnCount.
                If intColumnCount > Me.ColumnHierarchy_ColumnCount - 1 Then
                    ' We've already displayed as many columns as will fit the page.
                    ' Don't display any more.
                    Exit For
                Else
                    ' Only the first pair's caption column gets the indent; later columns start
                    ' flush.
                    If intColumnCount = 0 AndAlso rowColumn.ReportHeadingLevel > 1 Then
                        ' Hierarchical heading so indent it so that it lines up with the columns.
                        ' This wasn't already done in the expression used to determine the 
                        ' ReportHeadingLevel because the actual heading text is always displayed in
                        ' column 0 regardless of hierarchy level, so the column needs to be
                        ' indented on the sheet to line up with the data underneath it in the
                        ' appropriate column. This particular situation is most apparent in the
                        ' summary reporting on the supp6s1.rdl report.
                        decIndent = Me.LeftIndentSize * Me.TableGroupCount * Me.CMToPointRate
                    Else
                        decIndent = 0
                    End If

                    ' Column with caption.

                    sngWidthSoFar += Me.WriteTablixColumn(xmlWriter, rowDataViewColumn, rowColumn, decIndent, True)

                    ' Column with data field.
                    sngWidthSoFar += Me.WriteTablixColumn(xmlWriter, rowDataViewColumn, rowColumn, 0)

                    intColumnCount += 2
                End If
            End If
        Next
        ' Width of the caption and data columns only, taken before any filler is added.
        m_sngMainTablixWidthNotIncludingBlankColumn = sngWidthSoFar

        If ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings AndAlso ParentColumnWidthList IsNot Nothing AndAlso ParentColumnWidthList.Count > 0 Then
            ' With collapsible headings the filler width comes from the parent table's column
            ' widths rather than from the gap to TableWidth.
            sngBlankColumnWidth = Me.FindSubTablixFinalColumnSize(sngWidthSoFar, Me.ParentColumnWidthList)

        Else
            ' Add in extra 0-cell column, if required to fill to page width_____________________________________________________________________________________________________________________________

            sngBlankColumnWidth = (Me.TableWidth) - sngWidthSoFar
        End If
        ' (this needs to go outside the loop as we may not have added any columns)
        If sngBlankColumnWidth > 0.1 Then
            With xmlWriter
                .WriteStartElement("TablixColumn")

                ' The filler never exceeds the room left. With TableWidth 500, columns of 420 and
                ' a parent-derived filler of 100, the width written is 80.
                .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(Math.Min(sngBlankColumnWidth, Me.TableWidth - sngWidthSoFar)))

                ' </TablixColumn>
                .WriteEndElement()
            End With
        Else
            ' Even it we shouldn't write an empty column we still need to keep the column hearder from the previous sub report for having an empty column 
            ' to prevent the column header being shifted to the previous table
            With xmlWriter
                .WriteStartElement("TablixColumn")

                .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(0.0F))

                ' </TablixColumn>
                .WriteEndElement()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Lays the heading columns out in rows of ColumnHierarchy_ColumnCount cells, writing a caption
    ''' cell and a data-field cell for each. Columns missing from the data view, not visible there,
    ''' or hidden on the report are skipped. Also records the row count and height that the row
    ''' hierarchy and layout rely on.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody_TablixRows(xmlWriter As XmlWriter)

        Dim intColumnCount As Integer = 0
        Dim sngLastColumnWidthSoFar As Single = 0.0
        Dim sngColumnWidth As Single = 0.0
        Dim intHierarchy As Integer = Me.TableGroupCount
        Dim m_isNewRow As Boolean = True
        Dim lstColumnandWidth As New System.Collections.ArrayList
        Dim decIndent As Decimal = 0.0
        Dim numRow As Integer = 1
        With xmlWriter
            For Each rowColumn As FENSALIX_Report_ColumnRow In Me.GroupColumnList

                If rowColumn.ReportHeadingLevel IsNot Nothing Then
                    'Retrieve the Data View Column
                    Dim rowDataViewColumn As FENSALIX_DataView_ColumnRow = Me.ViewForReport.Columns.FindByCaption(rowColumn.Caption)

                    'Originally tried including Subtotal and count columns - there were "pros and cons". Not using those for now

                    If rowDataViewColumn IsNot Nothing AndAlso rowDataViewColumn.IsVisible Then

                        If rowColumn.IsHidden.GetValueOrDefault = False Then

                            If m_isNewRow Then
                                .WriteStartElement("TablixRow")
                                ' Every row is 25 high; keep this in step with the 25 used for
                                ' sngHeightSoFar below.
                                .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25)) 'Unit of measure - Cm

                                ' <TablixCells>
                                .WriteStartElement("TablixCells")

                                m_isNewRow = False
                            End If

                            'Pick up width of the column
                            sngColumnWidth = CCCRDLCTablix.GetColumnWidth(Me.ReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings, rowColumn, rowDataViewColumn)
                            If intColumnCount = 0 Then
                                ' The first cell of each row is widened by the group indent.
                                sngColumnWidth += LeftIndentSize * Me.TableGroupCount * Me.CMToPointRate
                            End If
                            sngLastColumnWidthSoFar += sngColumnWidth
                            If lstColumnandWidth.Count < Me.ColumnHierarchy_ColumnCount Then
                                Dim FirstWidth(1) As Single
                                'Add the current column and it width
                                FirstWidth(0) = sngColumnWidth
                                FirstWidth(1) = sngLastColumnWidthSoFar
                                lstColumnandWidth.Add(FirstWidth)

                                Dim SecondWidth(1) As Single
                                'Add the current column and it width
                                SecondWidth(0) = sngColumnWidth * 2
                                SecondWidth(1) = sngLastColumnWidthSoFar * 2
                                lstColumnandWidth.Add(SecondWidth)

                                If intColumnCount > 0 Then
                                    'Set the left indent size to 0 if column count > 0
                                    decIndent = 0
                                Else
                                    ' The caption indent grows with depth. With LeftIndentSize
                                    ' 0.5, level 3 gets 1.0 and level 1 gets none.
                                    decIndent = Me.LeftIndentSize * (GroupLevel - 1)
                                End If

                                WriteTablixBody_TablixCell(xmlWriter, False, rowDataViewColumn.Caption, rowDataViewColumn.Caption, 1, decIndent, False, rowColumn, False, True, rowColumn.ColumntoCopyFrom)

                                ' The field name is built from the view column name with spaces
                                ' removed, then cleaned and formatted.
                                Dim name As String = CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", "")))

                                WriteTablixBody_TablixCell(xmlWriter, False, rowDataViewColumn.DataViewColumnName, name, 1, 0.0, True, rowColumn, False, True, rowColumn.ColumntoCopyFrom)

                                intColumnCount += 2
                            Else
                                'Set the left indent size to 0 if column count > 0
                                If intColumnCount > 0 Then
                                    'Set the left indent size to 0 if column count > 0
                                    decIndent = 0
                                Else
                                    decIndent = Me.LeftIndentSize * (GroupLevel - 1)
                                End If

                                WriteTablixBody_TablixCell(xmlWriter, False, rowDataViewColumn.Caption, rowDataViewColumn.Caption, 1, decIndent, False, rowColumn, False, True, rowColumn.ColumntoCopyFrom)

                                WriteTablixBody_TablixCell(xmlWriter, False, rowDataViewColumn.DataViewColumnName, CCCRDLLibrary.FormatFieldValueString(CCCRDLLibrary.CleanColumnName(rowDataViewColumn.DataViewColumnName.Replace(" ", ""))), 1, 0.0, True, rowColumn, False, True, rowColumn.ColumntoCopyFrom)
                                intColumnCount += 2

                            End If

                            'Write empty textboxes if the last textboxes are not used
                            If intColumnCount > Me.ColumnHierarchy_ColumnCount - 1 Then

                                For i As Integer = intColumnCount To Me.ColumnHierarchy_ColumnCount - 1

                                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", Me.TextBoxCount), "", 1, 0.0, True, True, Nothing, PaperShowLine, False, rowColumn.ColumntoCopyFrom)

                                    Me.TextBoxCount += 1
                                Next


                                ' The row is full. Resetting the counter makes the next visible
                                ' column open a new row.
                                intColumnCount = 0
                                'Increment the row numbers
                                numRow += 1
                                'Write blank textbox if required
                                If Me.ShouldWriteEmptyColumn Then
                                    Dim copyfromcolumn As FENSALIX_Report_ColumnRow = Nothing
                                    If rowColumn IsNot Nothing AndAlso rowColumn.ColumntoCopyFrom IsNot Nothing Then
                                        copyfromcolumn = rowColumn.ColumntoCopyFrom
                                    End If

                                    ' Blank cell in the filler column, styled from the column to
                                    ' copy from when one is set.
                                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", Me.TextBoxCount), "", 1, 0.0, True, Nothing, False, False, copyfromcolumn)
                                    Me.TextBoxCount += 1
                                End If

                                m_isNewRow = True

                                ' </TablixCells>
                                .WriteEndElement()
                                ' </TablixRow>
                                .WriteEndElement()
                            End If

                        End If

                    End If

                End If

            Next
            'This is to  fix bug because some of the report may have one column.
            If intColumnCount = 0 Then
                ' numRow starts at 1 and rises after each full row, so it overcounts by one when
                ' the last row ended full or no column was written. Example: four pairs with a
                ' count of 4 close two rows and leave numRow at 3; this brings it to 2.
                numRow -= 1

            End If
            'Write empty textboxes if the last textboxes are not used
            If intColumnCount > 0 AndAlso intColumnCount <= Me.ColumnHierarchy_ColumnCount - 1 Then
                For i As Integer = intColumnCount To Me.ColumnHierarchy_ColumnCount - 1

                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", Me.TextBoxCount), "", 1, 0.0, True, True, Nothing, False, False, Nothing)

                    Me.TextBoxCount += 1
                Next

                If Me.ShouldWriteEmptyColumn Then
                    WriteTablixBody_TablixCell(xmlWriter, False, String.Format("txtbox{0}", Me.TextBoxCount), "", 1, 0.0, True, Nothing, False, False, Nothing)
                    Me.TextBoxCount += 1
                End If

                ' </TablixCells>
                .WriteEndElement()
                ' </TablixRow>
                .WriteEndElement()
            End If


            ' Only a positive group count replaces GroupRowCount.
            If intHierarchy > 0 Then
                Me.GroupRowCount = intHierarchy
            End If

            Me.RowHierarchy_RowCount = numRow
            ' Height follows the row count at 25 per row, so 3 rows give 75.
            Me.sngHeightSoFar = Me.RowHierarchy_RowCount * 25.0F

        End With
    End Sub

#End Region 'CCCRDLCTablix Overrides ----------------------------------------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Draws a solid 1pt black bottom border only on the innermost group level (GroupLevel equal to
    ''' TableGroupCount) and only when PaperShowLine is set. Otherwise no Style element is written.
    ''' </summary>
    Protected Sub WriteGroupTableStyle(xmlWriter As XmlWriter)
        With xmlWriter
            If GroupLevel = Me.TableGroupCount AndAlso PaperShowLine Then

                .WriteStartElement("Style")

                .WriteStartElement("BottomBorder")
                .WriteElementString("Style", "Solid")
                .WriteElementString("Width", "1pt")
                .WriteElementString("Color", "Black")

                .WriteEndElement()

                .WriteEndElement()
            End If
        End With
    End Sub

End Class
