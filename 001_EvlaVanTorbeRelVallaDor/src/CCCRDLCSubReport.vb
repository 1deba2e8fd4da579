Option Explicit On
Option Strict On

Imports System.Xml
Imports System.Drawing.Color

''' <summary>
''' Lays out each attached sub-report as a row of a single-column tablix. Drill-through reports get
''' no row. The running report counter keeps embedded report names distinct across nested
''' sub-reports.
''' </summary>
Public Class CCCRDLCSubReport
    Inherits CCCRDLCTablix

#Region "Declarations"

    ''' <summary>
    ''' Running count of embedded reports, including all nested levels. It is appended to each
    ''' ReportName so that no two names clash.
    ''' </summary>
    Protected m_intReportCounter As Integer
    Protected m_intLastParentReportCounter As Integer

    Private _ColSpan As Integer
    Private m_TextBoxCount As Integer = 0

#End Region

#Region "Properties"

    Protected Overridable Property ColSpan As Integer
        Get
            Return _ColSpan
        End Get
        Set(value As Integer)
            _ColSpan = value
        End Set
    End Property

    Protected Overrides Property TextBoxCount() As Integer
        Get
            Return m_TextBoxCount
        End Get
        Set(value As Integer)
            m_TextBoxCount = value
        End Set
    End Property

#End Region

#Region "Initialise Table"

    ''' <summary>
    ''' Seeds the report counter from the parent's count so that numbering continues through nested
    ''' sub-reports rather than restarting at zero.
    ''' </summary>
    Public Overridable Sub InitialiseSubReport(ByVal dstReport As FENSALIXReportDataSet, ByVal dstUserViewForReport As FENSALIXDataViewDataSet, ByVal dstUserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal intTableGroupCount As Integer, _
                                ByVal strDefaultFontName As String, ByVal decDefaultFontSize As Decimal?, ByVal slgReportWidth As Single, ByVal lstColumnFormatExpressions As CCCRDLColumnFormatList, ByVal m_blnIncludeLastPageNotes As Boolean, _
                                ByVal ColumnSpan As Integer, ByVal m_intLastParentReportCounter As Integer)
        ' Uses the values from the columns that are passed to set up this table.
        ' Sets up instance variables based on reading the tables from the report definition data

        ' setup data for table
        InitialiseTable(dstReport, dstUserViewForReport, dstUserViewForReportDataSource, intTableGroupCount, strDefaultFontName, decDefaultFontSize, slgReportWidth, lstColumnFormatExpressions, 0, m_blnIncludeLastPageNotes)

        ' Set the SubReport data
        ColSpan = ColumnSpan
        m_TextBoxCount = 1000
        ' The parameter of the same name is read here, so the counter continues from the value the
        ' caller passes in.
        Me.m_intReportCounter = m_intLastParentReportCounter

    End Sub

#End Region

#Region "Table COLUMNS"

    ''' <summary>
    ''' A sub-report table always has one outer column. Its width is the full ReportWidth, written
    ''' in WriteTablixBody_TablixColumns.
    ''' </summary>
    Protected Overrides Function CalculateTablixHierarchy_ColumnHierarchy(ByVal ReportWidth As Single) As Integer
        ' Calculates how many columns are in the table
        ' This is in a virtual function so it can be overriden for special conditions, e.g. grouping tables by report columns

        ' need to calculate number of columns, so can create correct column hierarchy XML element in RDL;
        ' default implementation is simply 1 : default column, no matter how many columns on the report!
        Return 1
    End Function

#End Region

#Region "TablixRowHierarchy"

    Protected Overrides Sub WriteTablixRowHierarchy(ByVal xmlWriter As XmlWriter)

        ' write the table header

        With xmlWriter

            ' <TablixRowHierarchy>
            .WriteStartElement("TablixRowHierarchy")

            ' <TablixMembers>
            .WriteStartElement("TablixMembers")

            ' Run through the sub reports
            For Each rowSubReport As FENSALIX_Report_AllocatedSubReportRow In Me.Report.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)

                ' A missing IsDrillthroughReport value counts as not drill-through here. Each such
                ' sub-report gets two members: one for its content row and one for its spacer row.
                ' These match the two rows written per sub-report in WriteTablixBody_TablixRows.
                If rowSubReport.IsDrillthroughReport.GetValueOrDefault() <> True Then
                    ' <TablixMember>
                    .WriteElementString("TablixMember", "")
                    ' <TablixMember>
                    .WriteElementString("TablixMember", "")
                End If

            Next

            ' The last page notes member comes after all sub-report members, matching the notes
            ' row that WriteTablixBody_TablixRows writes last.
            WriteTablixRowHierarchy_LastPageNotes(xmlWriter)

            '     </TablixMembers>
            .WriteEndElement()

            '   </TablixRowHierarchy>
            .WriteEndElement()

        End With

    End Sub


#End Region

#Region "TABLIX BODY"

#Region "Write Table BODY TablixColumns"

    Protected Overrides Sub WriteTablixBody_TablixColumns(ByVal xmlWriter As XmlWriter)

        With xmlWriter
            ' <TablixColumn>
            .WriteStartElement("TablixColumn")
            ' <Width>' col_width' </Width>
            .WriteElementString("Width", FormatMeasurementForRDL(ReportWidth))
            ' </TablixColumn>
            .WriteEndElement()
        End With
    End Sub

#End Region

#Region "Write Table BODY TablixRows"

#End Region

#End Region

#Region "TABLI DATA REGION"

#Region "write the Tablix DATA REGION"

    ''' <summary>
    ''' Writes the outer tablix that holds one row per sub-report.
    ''' </summary>
    Public Overrides Sub WriteTablixDataRegion(ByVal xmlWriter As XmlWriter, ByVal ReportWidth As Single)

        ' <Tablix Name="TablixSubReport">

        ColumnHierarchy_ColumnCount = CalculateTablixHierarchy_ColumnHierarchy(ReportWidth)

        ' Write the XML element
        xmlWriter.WriteStartElement("Tablix")
        ' this has some flexibility in the name as the first table (or a group) within a report will not have a suffix
        xmlWriter.WriteAttributeString("Name", "TablixSubReport" & GetRDLSuffix())

        ' Body, column hierarchy, row hierarchy and dataset name are all written inside the Tablix
        ' element opened above.
        With xmlWriter
            ' write the table Body line
            WriteTablixBody(xmlWriter)

            ' write the table HEADER
            WriteTablixColumnHierarchy(xmlWriter)

            ' write the table footer 
            WriteTablixRowHierarchy(xmlWriter)

            ' write DataSetName
            WriteDataSetNameElement(xmlWriter)

            ' Closes the Tablix element.
            .WriteEndElement()

        End With

    End Sub

#End Region

#End Region

#Region "Write TablixRows"

    ''' <summary>
    ''' Writes a content row and a spacer row for each non-drill-through sub-report, then the
    ''' optional last page notes row.
    ''' </summary>
    Protected Overrides Sub WriteTablixBody_TablixRows(ByVal xmlWriter As XmlWriter)

        ' Write detail section

        ' run through the sub reports
        ' We are displaying these as rows

        Dim intSubReportCount As Integer = 1

        ' The counter advances for every sub-report, drill-through ones included.
        For Each rowSubReport As FENSALIX_Report_AllocatedSubReportRow In Me.Report.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)

            ' Increment the report counter for the number of columns in the subordinate reports
            m_intReportCounter += 1

            ' InitialiseDrilldown row only if not a drilldown report 
            If rowSubReport.IsDrillthroughReport.GetValueOrDefault() = False Then
                ' The content row must precede its spacer row to line up with the member pairs in
                ' WriteTablixRowHierarchy.
                WriteSubReport_SubReportRowTablix(xmlWriter, rowSubReport, intSubReportCount)
                WriteSubReportSpaceRow(xmlWriter, rowSubReport, intSubReportCount)
            End If

            ' This also advances past skipped drill-through reports. Row and element numbers
            ' therefore follow position in the ordered list and can have gaps, e.g. Subreport1,
            ' Subreport3.
            intSubReportCount += 1

        Next

        ' ..........................................................................................................
        '                          Write Last page Footer notes 
        ' ..........................................................................................................
        If IncludeLastPageNotes = True Then
            WriteTablixBody_TablixRows_FooterNotesRow(xmlWriter, "txtLastPageNotes", GetFooterNotesText(), 0)
        End If

    End Sub

    ''' <summary>
    ''' Writes the row holding the Subreport item itself. When indent is positive, it is preceded by
    ''' an indent cell. intColSpan sets how many columns the cell spans.
    ''' </summary>
    Protected Overridable Sub WriteSubReport_SubReportRow(ByVal xmlWriter As XmlWriter, _
       ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, _
       ByVal SubReportCount As Integer, _
       ByVal indent As Decimal,
       ByVal intColSpan As Integer)

        With xmlWriter

            Dim ReportCaption As String = rowSubReport.ReportName
            ' Len returns 0 for Nothing, so a missing alternative caption falls back to
            ' ReportName.
            If Len(rowSubReport.AlternativeCaption) > 0 Then
                ReportCaption = rowSubReport.AlternativeCaption
            End If

            ' <TablixRow>
            .WriteStartElement("TablixRow")
            ' <Height>0.25in</Height>
            .WriteElementString("Height", FormatMeasurementForRDL(25))
            sngHeightSoFar += 25


            ' <TablixCells>
            .WriteStartElement("TablixCells")

            ' The indent cell comes first so that the content sits in the second, narrower column
            ' sized in WriteSubReport_SubReportRowTablix.
            If indent > 0 Then
                ' <TablixCell>
                WriteIndentColumn(xmlWriter, SubReportCount, String.Format("txtSubReport{0}IndentColumn", SubReportCount.ToString()))
            End If

            ' <TablixCell>
            .WriteStartElement("TablixCell")
            '<CellContents>
            .WriteStartElement("CellContents")

            ' <Subreport>
            .WriteStartElement("Subreport")
            ' Combining the position and the RDL suffix keeps the item name unique within the
            ' report.
            .WriteAttributeString("Name", "Subreport" & SubReportCount.ToString() & GetRDLSuffix())

            ' If use user Parameters - Add them here
            WriteSubreportParameters(xmlWriter, rowSubReport)

            ' <ReportName>
            Dim strSubReportCount As String = rowSubReport.ReportName & m_intReportCounter.ToString()
            ' The counter is read after this sub-report's own increment and before its nested
            ' reports are counted below. For example, "Sales" with a counter of 7 gives "Sales7".
            ' The nested reports then take the numbers after 7.
            .WriteElementString("ReportName", strSubReportCount)
            ' <NoRowsMessage>The subreport has no data</NoRowsMessage>
            .WriteElementString("NoRowsMessage", "The '" & ReportCaption & "' subreport has no data")
            ' <Style>
            .WriteStartElement("Style")
            ' <FontSize>8pt</FontSize>
            .WriteElementString("FontSize", FormatFontSizeForRDL(8))
            ' Set the font to LightGray (to not confuse it with proper data)
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
                ' A configured message colour applies only when feature settings are in use and a
                ' colour is set. In every other case the message is light gray.
                If CCCRDLFeatures.DefaultMessageForeColour.HasValue Then
                    .WriteElementString("Color", FormatColourForRDL(CCCRDLFeatures.DefaultMessageForeColour.Value.ToArgb()))
                Else
                    .WriteElementString("Color", FormatColourForRDL(LightGray.ToArgb()))
                End If
            Else
                .WriteElementString("Color", FormatColourForRDL(LightGray.ToArgb()))
            End If

            '</Style>
            .WriteEndElement()
            '</Subreport>
            .WriteEndElement()

            .WriteElementString("ColSpan", intColSpan.ToString)

            ' Note the subreport that we are calling is going to have to return a definition
            ' This will include the Chart and the section to show on this page

            IncrementReportCounterForSubReport(rowSubReport)

            '</CellContents>
            .WriteEndElement()

            '</TablixCell> 
            .WriteEndElement()

            ' A cell spanning n columns must be followed by n - 1 empty cells so that the row's
            ' cell count matches the column count.
            If intColSpan > 1 Then
                ' Add placeholders for additional columns
                For intColumn As Integer = 1 To intColSpan - 1
                    .WriteElementString("TablixCell", "")
                Next
            End If

            '</TablixCells>
            .WriteEndElement()

            '</TablixRow>
            .WriteEndElement()

        End With

    End Sub

    ''' <summary>
    ''' Writes the caption row only when IncludeReportCaption is set and True. A missing value means
    ''' no caption row. This must stay in step with the caption member written in
    ''' WriteSubReport_SubReportRowTablix.
    ''' </summary>
    Protected Overridable Sub WriteSubReportCaptionRow(ByVal xmlWriter As XmlWriter, _
    ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, _
    ByVal SubReportCount As Integer)

        With xmlWriter

            Dim ReportCaption As String = rowSubReport.ReportName
            ' Same caption fallback as in WriteSubReport_SubReportRow.
            If Len(rowSubReport.AlternativeCaption) > 0 Then
                ReportCaption = rowSubReport.AlternativeCaption
            End If

            Dim indent As Decimal = rowSubReport.GetIndent()

            If rowSubReport.IncludeReportCaption.HasValue Then

                If rowSubReport.IncludeReportCaption Then

                    ' <TablixRow>
                    .WriteStartElement("TablixRow")
                    ' <Height>0.25in</Height>
                    .WriteElementString("Height", FormatMeasurementForRDL(25))
                    sngHeightSoFar += 25


                    ' <TablixCells>
                    .WriteStartElement("TablixCells")

                    ' Keeps the caption in the same column as the sub-report content below it.
                    If indent > 0 Then
                        ' <TablixCell>
                        WriteIndentColumn(xmlWriter, SubReportCount, String.Format("txtSubReport{0}CaptionIndentColumn", SubReportCount.ToString()))
                    End If

                    ' <TablixCell>
                    .WriteStartElement("TablixCell")
                    '<CellContents>
                    .WriteStartElement("CellContents")

                    ' SubreportHeader
                    WriteTablixBody_TextBox(xmlWriter, String.Format("txtSubreportHeader{0}", SubReportCount.ToString), ReportCaption, 0, False, Nothing, False, True, False, True, Nothing, Nothing, Nothing)

                    '</CellContents>
                    .WriteEndElement()

                    '</TablixCell>
                    .WriteEndElement()

                    ' </TablixCells>
                    .WriteEndElement()

                    ' </TablixRow>
                    .WriteEndElement()

                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Blank row written after each non-drill-through sub-report's content row.
    ''' </summary>
    Protected Overridable Sub WriteSubReportSpaceRow(ByVal xmlWriter As XmlWriter, _
        ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, _
        ByVal SubReportCount As Integer)

        With xmlWriter
            ' <TablixRow>
            .WriteStartElement("TablixRow")
            ' <Height>0.25in</Height>
            .WriteElementString("Height", FormatMeasurementForRDL(25))

            ' <TablixCells>
            .WriteStartElement("TablixCells")

            ' <TablixCell>
            .WriteStartElement("TablixCell")
            '<CellContents>
            .WriteStartElement("CellContents")

            ' SubreportHeader
            WriteTablixBody_TextBox(xmlWriter, String.Format("txtSubreportHeaderWhiteSpace{0}", SubReportCount.ToString), "", 0, False, Nothing, False, True, False, False, Nothing, Nothing, Nothing)

            '</CellContents>
            .WriteEndElement()

            '</TablixCell>
            .WriteEndElement()

            ' </TablixCells>
            .WriteEndElement()

            ' </TablixRow>
            .WriteEndElement()

        End With
    End Sub

    ''' <summary>
    ''' Writes one empty cell used to fill the indent column.
    ''' </summary>
    Protected Overridable Sub WriteIndentColumn(ByVal xmlWriter As XmlWriter, _
    ByVal SubReportCount As Integer, ByVal TextFieldName As String)

        ' This is just a placeholdder column 

        With xmlWriter

            ' <TablixCell>
            .WriteStartElement("TablixCell")
            '<CellContents>
            .WriteStartElement("CellContents")

            WriteTablixBody_TextBox(xmlWriter, TextFieldName, "", 0, False, Nothing, False, True, False, False, Nothing, Nothing, Nothing)

            '</CellContents>
            .WriteEndElement()

            '</TablixCell>
            .WriteEndElement()

        End With
    End Sub

    ''' <summary>
    ''' Adds one for every sub-report nested under row, at any depth. For example, if row's report
    ''' holds B and C, and B holds D, the counter rises by 3 in the order B, D, C.
    ''' </summary>
    Protected Overridable Sub IncrementReportCounterForSubReport(ByVal row As FENSALIX_Report_AllocatedSubReportRow)

        ' Counts the reports nested within this sub report so that each embedded report gets a unique name

        ' Get the Report Definition of the sub report

        Dim rpt As FENSALIXReportDataSet = row.Report()

        ' Throws if the sub-report's definition cannot be loaded, so that counting stops instead
        ' of leaving names miscounted.
        If rpt Is Nothing Then
            ' A missing SubReportID is shown as 0.
            Throw New FENSALIXBusinessException("Unable to get Report definition for ReportID '" & row.SubReportID.GetValueOrDefault().ToString & "'")
        End If


        For Each rowSubReport As FENSALIX_Report_AllocatedSubReportRow In rpt.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)

            m_intReportCounter += 1


            ' Recursing before moving to the next sibling numbers depth-first.
            IncrementReportCounterForSubReport(rowSubReport)

        Next

    End Sub

    ''' <summary>
    ''' Wraps one sub-report in its own inner tablix. The inner tablix has an optional caption row,
    ''' the content row, and one or two columns depending on indent.
    ''' </summary>
    Protected Overridable Sub WriteSubReport_SubReportRowTablix(ByVal xmlWriter As XmlWriter, _
        ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, _
        ByVal SubReportCount As Integer)

        With xmlWriter

            ' Get the indent
            Dim indent As Decimal = rowSubReport.GetIndent()

            ' <TablixRow>
            .WriteStartElement("TablixRow")
            ' <Height>0.25in</Height>
            .WriteElementString("Height", FormatMeasurementForRDL(25))

            ' <TablixCells>
            .WriteStartElement("TablixCells")

            ' <TablixCell>
            .WriteStartElement("TablixCell")
            '<CellContents>
            .WriteStartElement("CellContents")

            '<Tablix Name="Tablix">
            .WriteStartElement("Tablix")
            ' Position plus suffix keeps each inner tablix name distinct.
            .WriteAttributeString("Name", String.Format("TablixSubReportSubTable{0}{1}", SubReportCount.ToString(), GetRDLSuffix()))

            '<TablixBody>
            .WriteStartElement("TablixBody")

            '<TablixColumns>
            .WriteStartElement("TablixColumns")

            ' With an indent, the width is split into an indent column and a content column that
            ' together add up to ReportWidth. For example, indent 2 with ReportWidth 700 gives
            ' 77.42 and 622.58.
            If indent > 0 Then

                ' <TablixColumn>
                .WriteStartElement("TablixColumn")
                ' <Width>' col_width' </Width>
                .WriteElementString("Width", FormatMeasurementForRDL(CSng(indent * CCCRDLLibrary.c_decPixelsPerCM)))
                ' </TablixColumn>
                .WriteEndElement()

                ' <TablixColumn>
                .WriteStartElement("TablixColumn")
                .WriteElementString("Width", FormatMeasurementForRDL(ReportWidth - CSng(indent * CCCRDLLibrary.c_decPixelsPerCM)))
                ' </TablixColumn>
                .WriteEndElement()
            Else

                ' <TablixColumn>
                .WriteStartElement("TablixColumn")
                ' <Width>' col_width' </Width>
                .WriteElementString("Width", FormatMeasurementForRDL(ReportWidth))
                ' </TablixColumn>
                .WriteEndElement()
            End If


            '</TablixColumns>
            .WriteEndElement()

            ' <TablixRows>
            .WriteStartElement("TablixRows")

            ' Caption row first, then content row. The row members below follow the same order.
            WriteSubReportCaptionRow(xmlWriter, rowSubReport, SubReportCount)

            ' A column span of 1 means no placeholder cells are added after the content cell.
            WriteSubReport_SubReportRow(xmlWriter, rowSubReport, SubReportCount, indent, 1)

            '</TablixRows>
            .WriteEndElement()

            '</TablixBody>
            .WriteEndElement()

            '<TablixColumnHierarchy>
            .WriteStartElement("TablixColumnHierarchy")
            '<TablixMembers>
            .WriteStartElement("TablixMembers")
            ' The number of column members must equal the one or two columns written above.
            If indent > 0 Then
                '<TablixMember>
                .WriteElementString("TablixMember", "")
                '<TablixMember>
                .WriteElementString("TablixMember", "")
            Else
                ' <TablixMember>
                .WriteElementString("TablixMember", "")
            End If
            '</TablixMembers>
            .WriteEndElement()
            '</TablixColumnHierarchy>
            .WriteEndElement()

            '<TablixRowHierarchy>
            .WriteStartElement("TablixRowHierarchy")
            '<TablixMembers>
            .WriteStartElement("TablixMembers")
            ' One member for the caption row, only when that row is written, plus one for the
            ' content row.
            If rowSubReport.IncludeReportCaption.HasValue Then
                If rowSubReport.IncludeReportCaption Then
                    '<TablixMember>
                    .WriteElementString("TablixMember", "")
                End If
            End If
            '<TablixMember>
            .WriteElementString("TablixMember", "")
            '</TablixMembers>
            .WriteEndElement()
            '</TablixRowHierarchy>
            .WriteEndElement()

            ' Write the DataSet Name (DataSetNameColumnGroup)
            WriteDataSetNameElement(xmlWriter)

            ' <Width>7.6291in</Width>
            WriteWidthElement(xmlWriter, FormatMeasurementForRDL(ReportWidth))

            '</Tablix>
            .WriteEndElement()

            '</CellContents>
            .WriteEndElement()

            ' </TablixCell>
            .WriteEndElement()

            ' </TablixCells>
            .WriteEndElement()

            '</TablixRow>
            .WriteEndElement()

        End With

    End Sub


#End Region

End Class
