Imports System.Text
Imports System.Xml
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Writes the Chart element of an RDL report from a report dataset and its data views. Each section
''' writer is overridable, so subclasses can replace parts of the output.
''' </summary>
Public Class CCCRDLChart
	Inherits CCCbaseRDL

#Region "Fields"

	''' <summary>
	''' Number of category columns. Set by WriteChartCategoryHierarchySection and read during its
	''' recursion to number the groups.
	''' </summary>
	Private m_ChartColumnCount As Integer
	''' <summary>
	''' Number of series columns. Set by WriteChartSeriesHierarchySection and read during its
	''' recursion to number the groups.
	''' </summary>
	Private m_ChartSeriesColumnCount As Integer
	Private _DrillthroughParentReportDataset As CCCReportDataSet

#End Region 'Fields

#Region "Properties"

	''' <summary>
	''' Shared, so a change affects the markers on every chart written afterwards, not just this
	''' instance.
	''' </summary>
	Public Shared Property ChartDataMarkerSizePoints() As Double = 12
	''' <summary>
	''' Nothing means unknown. Only an explicit False switches off the 3D settings.
	''' </summary>
	Public Property ReportHasData As Boolean? = Nothing
	'This is due to the fact that in Dashboards we cant store multiple drill through reports against one datapoint. Therefore if in the View-
	'Activity-Report we generate Dash Charts, we always load in the Label Caption for the chart not the chart descriptor caption.
	Public Property LoadInDashboard As Boolean = False
	''' <summary>
	''' Width-to-height ratio for dashboard charts; it is not used elsewhere.
	''' </summary>
	Public Property DashboardScalarWidth As Decimal = 1
	Public Property ScaleRangeMaximumValueOverride As Decimal?
	Public Property ScaleRangeMinimumValueOverride As Decimal?
	''' <summary>
	''' Gets or sets the column format expressions
	''' </summary>
	''' <value>The column format expressions</value>
	''' <remarks></remarks>
	Protected Overridable Property ColumnFormatExpressions As New CCCRDLColumnFormatList

	''' <summary>
	''' The override wins over the report row. Nothing means no Maximum element is written.
	''' </summary>
	Public ReadOnly Property RangeMaxValue() As Decimal?
		Get
			If ScaleRangeMaximumValueOverride.HasValue Then
				Return ScaleRangeMaximumValueOverride.Value
			ElseIf ReportRow IsNot Nothing AndAlso ReportRow.ScaleRangeMaximumValue.HasValue Then
				Return ReportRow.ScaleRangeMaximumValue.Value
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Uses the same precedence as RangeMaxValue, applied to the minimum.
	''' </summary>
	Public ReadOnly Property RangeMinValue() As Decimal?
		Get
			If ScaleRangeMinimumValueOverride.HasValue Then
				Return ScaleRangeMinimumValueOverride.Value
			ElseIf ReportRow IsNot Nothing AndAlso ReportRow.ScaleRangeMinimumValue.HasValue Then
				Return ReportRow.ScaleRangeMinimumValue.Value
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' A feature default text size wins over the dashboard axis size of 7. Used for axis titles on
	''' every chart, and for axis and data label fonts in dashboards.
	''' </summary>
	Public ReadOnly Property FontSizeDashboardChart() As Integer
		Get
			If CCCRDLFeatures.DefaultTextFontSize IsNot Nothing Then
				Return CCCRDLFeatures.DefaultTextFontSize.Value
			Else
				'We want to return the Dashboard font size now
				Return ChartAxisFontSizeInDashboard
			End If
		End Get
	End Property

	''' <summary>
	''' Falls back to 6 when no feature legend size is set.
	''' </summary>
	Public ReadOnly Property FontSizeDashboardLegend() As Integer
		Get
			'Same as FontSizeDashboardChart except it is the legend/key font
			If CCCRDLFeatures.DefaultDashboardLegendFontSize Is Nothing Then
				'We want to return the Dashboard font size now
				Return 6
			Else
				Return CCCRDLFeatures.DefaultDashboardLegendFontSize.Value
			End If
		End Get
	End Property

	''' <summary>
	''' Gets or sets the parent report dataset, used for drillthrough
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	Public Property DrillthroughParentReportDataset As CCCReportDataSet
		Get
			Return _DrillthroughParentReportDataset
		End Get
		Set(ByVal value As CCCReportDataSet)
			_DrillthroughParentReportDataset = value
		End Set
	End Property
	Protected Overridable Property ChartAxisFontSizeInDashboard As Integer = 7

#End Region 'Properties

#Region "Methods"

	''' <summary>
	''' Initialises the chart for writing
	''' </summary>
	''' <param name="dstReport"></param>
	''' <param name="dstUserViewForReport"></param>
	''' <param name="dstUserViewForReportDataSource"></param>
	''' <param name="dstDrillthroughParentReportDataset"></param>
	''' <param name="lstColumnFormatExpressions"></param>
	''' <param name="decDefaultFontSize"></param>
	''' <remarks></remarks>
	Public Overridable Sub InitialiseChart(ByVal dstReport As CCCReportDataSet, ByVal dstUserViewForReport As CCCDataViewDataSet, ByVal dstUserViewForReportDataSource As CCCDataViewDataSet, ByVal dstDrillthroughParentReportDataset As CCCReportDataSet, ByVal lstColumnFormatExpressions As CCCRDLColumnFormatList, ByVal decDefaultFontSize As Decimal?)

		'The expressions
		ColumnFormatExpressions = lstColumnFormatExpressions

		' Set before Initialise. WriteTablixBody later reads DefaultFontSize.Value.
		DefaultFontSize = decDefaultFontSize

		'Call base implementation
		Initialise(dstReport, dstUserViewForReport, dstUserViewForReportDataSource)

		DrillthroughParentReportDataset = dstDrillthroughParentReportDataset

	End Sub

	''' <summary>
	''' Writes the chart datasection with the specified writer
	''' </summary>
	''' <param name="xmlblock"></param>
	''' <remarks></remarks>
	Public Overridable Sub WriteChartDataRegion(ByVal xmlblock As CCCRDLLibrary.XMLBlock, ByVal ReportWidth As Single)

		' A chart needs at least one statistical column. Without one, a message is drawn in its
		' place.
		If ViewForReport.GetNumberOfChartStatColumnsToInclude() > 0 Then
			WriteChart(xmlblock, ReportWidth)
		Else
			CCCRDLLibrary.WriteInvalidRDLDataRegionMessage(xmlblock, ReportWidth, "Chart", "No Chart Available - At least one Statistical Column must be selected")

			'So the next data region is drawn in the right location
			Dim sngChartHeight As Single = Me.Report.ReportRow.ChartHeight.Value * CCCRDLLibrary.c_decPixelsPerCM
			xmlblock.sngHeightSoFar = sngChartHeight

		End If

	End Sub

	''' <summary>
	''' Write chart bit of chart data region to the RDL writer
	''' </summary>
	''' <param name="xmlblock"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChart(ByVal xmlblock As CCCRDLLibrary.XMLBlock, ByVal ReportWidth As Single)

		' The Height below is ChartHeight * 38.71 plus 38.71 / 3, so ChartHeight 10 gives 387.1 +
		' 12.9 = 400.0. ChartHeight must have a value.
		Dim RDLWriter As XmlWriter = xmlblock.XmlWriter

		'div100 by 2.54 by 10 to get cm from mm, then to get rdl all dimensions must be in cm, then time by 10 to make tenth of mm and /10 to move decimal point.
		Dim Height As Single = ReportRow.ChartHeight.Value * CCCRDLLibrary.c_decPixelsPerCM + CCCRDLLibrary.c_decPixelsPerCM / 3

		'Chart start tag
		RDLWriter.WriteStartElement("Chart")
		RDLWriter.WriteAttributeString("Name", "Chart" & GetRDLSuffix())

		WriteChartCategoryHierarchySection(RDLWriter)

		WriteChartSeriesHierarchySection(RDLWriter)

		WriteChartDataSection(RDLWriter)

		WriteChartAreasSection(RDLWriter)

		' Dashboards leave out the legend element entirely unless ChartShowLegendDashBoard is
		' True. Other charts always write it and hide it when ChartShowLegend is False.
		If LoadInDashboard = False OrElse ReportRow.ChartShowLegendDashBoard = True Then
			WriteChartLegendsSection(RDLWriter)
		End If

		' A custom palette is written as the enum member name with every "Palette" removed. Member
		' names must therefore match the RDL palette names once that word is stripped. The report
		' palette also writes Default, and its colours are set per series in
		' WriteChartDataSection.
		If ReportRow.ChartPaletteID Is Nothing OrElse ReportRow.ChartPaletteID = ChartPalette.ReportPalette Then
			'If the default palette is selected then just use the default palette
			RDLWriter.WriteElementString("Palette", "Default")
		Else
			'Otherwise use a custom palette
			RDLWriter.WriteElementString("Palette", Strings.Replace(ReportRow.ChartPaletteID.Value.ToString, "Palette", ""))
		End If

		WriteChartBorderSkinSection(RDLWriter)

		WriteChartNoDataMessageSection(RDLWriter)



		RDLWriter.WriteElementString("DataSetName", GetDataSetName(True))

		RDLWriter.WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(Height))


		' Dashboards also get a width derived from the height: Height 400.0 with
		' DashboardScalarWidth 1.5 gives 600.0. Other charts write no Width here.
		If LoadInDashboard Then RDLWriter.WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(Height * DashboardScalarWidth))


		RDLWriter.WriteStartElement("Style")
		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultReportBackgroundColour IsNot Nothing Then
				RDLWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultReportBackgroundColour.Value.ToArgb))
			Else
				RDLWriter.WriteElementString("BackgroundColor", "White")
			End If
		Else
			RDLWriter.WriteElementString("BackgroundColor", "White")
		End If
		RDLWriter.WriteEndElement()

		RDLWriter.WriteElementString("ZIndex", "1")

		'MOVE CHART DOWN IF NEEDED
		If TopLocation > 0 Then RDLWriter.WriteElementString("Top", CCCRDLLibrary.FormatMeasurementForRDL(TopLocation))

		RDLWriter.WriteEndElement()	'End chart tag

		' The last-page notes tablix is written after the Chart end element, as a sibling. It is
		' written only when IsPaper is explicitly False and the notes are non-blank, and its
		' height is not added to sngHeightSoFar below.
		If ReportRow.IsPaper IsNot Nothing AndAlso ReportRow.IsPaper = False Then
			If CCCBlankLibrary.IsBlank(ReportRow.PaperLastPageNotes) = False Then

				WriteTablixBody(RDLWriter)

			End If
		End If

		' Only the chart height is recorded, so the next data region is placed below the chart.
		xmlblock.sngHeightSoFar = Height

	End Sub


	''' <summary>
	''' Write category hierarchy part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartCategoryHierarchySection(ByVal ChartWriter As XmlWriter)
		'Start Category Hierarchy Tag
		ChartWriter.WriteStartElement("ChartCategoryHierarchy")


		'Add Subcategory Members
		'Now get Columns and write Category Hierarchy Section
		Dim lstColumns As IEnumerable(Of CCC_DataView_ColumnRow) = GetChartXAxisColumns()

		'Count the columns
		m_ChartColumnCount = lstColumns.Count()

		'Now write the sub category section
		Dim l As New ArrayList()
		'Pase lstColumns data into arraylist as otherwise error...
		For Each objColumn As CCC_DataView_ColumnRow In lstColumns
			' The ArrayList copy is what the recursion shrinks with RemoveAt. The LINQ result
			' cannot be changed this way, and it is re-run each time it is enumerated.
			l.Add(objColumn)
		Next
		' m_ChartColumnCount must be set before this call, because the group numbers in the
		' recursion are derived from it.
		WriteChartCategoryHierarchySection_SubCategorySection(ChartWriter, l, "")

		'End Category Hierarchy Tag
		ChartWriter.WriteEndElement()

	End Sub

	''' <summary>
	''' Write a tablix holding the last page notes
	''' </summary>
	''' <param name="xmlWriter">XmlWriter to write to</param>
	''' <remarks></remarks>
	Protected Sub WriteTablixBody(ByVal xmlWriter As XmlWriter)
		' Writes a three-column, one-row tablix whose single cell spans all the columns and holds
		' GetFooterNotesText.
		With xmlWriter
			.WriteStartElement("Tablix")
			.WriteAttributeString("Name", "Tablix1" & GetRDLSuffix)


			.WriteStartElement("TablixBody")
			.WriteStartElement("TablixColumns")
			' The three widths total 17.750013cm.
			.WriteStartElement("TablixColumn") : .WriteElementString("Width", "2.479979cm") : .WriteEndElement() 'Element
			.WriteStartElement("TablixColumn") : .WriteElementString("Width", "5.166624cm") : .WriteEndElement() 'Space
			.WriteStartElement("TablixColumn") : .WriteElementString("Width", "10.10341cm") : .WriteEndElement() 'Text
			.WriteEndElement()
			.WriteStartElement("TablixRows")

			WriteTablixBody_TablixRows_OneCellRow(xmlWriter, "txtLastPageNotes", 0, False, False, True, True, Nothing)

			.WriteEndElement()
			.WriteEndElement()

			.WriteStartElement("TablixColumnHierarchy")
			.WriteStartElement("TablixMembers")

			' There is one empty member per column here and one per row below. The counts must
			' match TablixColumns and TablixRows.
			.WriteStartElement("TablixMember")
			.WriteEndElement()
			.WriteStartElement("TablixMember")
			.WriteEndElement()
			.WriteStartElement("TablixMember")
			.WriteEndElement()

			.WriteEndElement()
			.WriteEndElement()


			.WriteStartElement("TablixRowHierarchy")
			.WriteStartElement("TablixMembers")
			.WriteStartElement("TablixMember")
			.WriteEndElement()
			.WriteEndElement()
			.WriteEndElement()

			' AndAlso binds tighter than OrElse, so each flag is tested on its own. Only grid,
			' export and document reports get header settings, a no-rows message and a
			' DataSetName.
			If ReportRow.IsGrid.HasValue AndAlso ReportRow.IsGrid.GetValueOrDefault() OrElse ReportRow.IsExport.HasValue AndAlso ReportRow.IsExport.GetValueOrDefault() OrElse ReportRow.IsDocument.HasValue AndAlso ReportRow.IsDocument.GetValueOrDefault() Then
				.WriteElementString("RepeatColumnHeaders", "true")
				.WriteElementString("FixedColumnHeaders", "true")
				.WriteElementString("FixedRowHeaders", "true")
				Dim ReportName = Report.ReportRow.ReportName
				.WriteElementString("NoRowsMessage", "The '" + ReportName + "' report has no data")
				If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
					If CCCRDLFeatures.DefaultMessageForeColour IsNot Nothing Then
						.WriteStartElement("Style")
						.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultMessageForeColour.Value.ToArgb))
						.WriteEndElement()
					End If
				End If

				WriteDataSetNameElement(xmlWriter)
			End If

			.WriteEndElement()

		End With

	End Sub

	''' <summary>
	''' Write DataSetName element for a tablix
	''' </summary>
	''' <param name="xmlWriter">XmlWriter to write to</param>
	''' <remarks></remarks>
	Private Sub WriteDataSetNameElement(ByVal xmlWriter As XmlWriter)
		WriteTablixElementString(xmlWriter, "DataSetName", GetDataSetName(False))

	End Sub


	Private Sub WriteTablixElementString(ByVal xmlWriter As XmlWriter, ByVal ElementName As String, ByVal ElementValue As String)
		With xmlWriter
			.WriteElementString(ElementName, ElementValue)
		End With
	End Sub

	Private Sub WriteTablixBody_TablixRows_OneCellRow(ByVal xmlWriter As XmlWriter, ByVal TextBoxName As String, ByVal LeftIndent As Single, ByVal IsFontWeightBold As Boolean, _
											  ByVal IncludeHeadingSpaceRow As Boolean, ByVal ShouldShowTextboxLine As Boolean, _
											  ByVal IsTopBorder As Boolean, ByVal rowReportColumnToCopy As CCC_Report_ColumnRow)

		'
		'<TablixRow>
		'  <Height>4cm</Height>
		'  <TablixCells>
		'    <TablixCell>
		'      <CellContents>
		'        <Textbox Name="txtLastPageNotes">
		'          <CanGrow>true</CanGrow>
		'          <KeepTogether>true</KeepTogether>
		'          <Paragraphs>
		'            <Paragraph>
		'              <TextRuns>
		'                <TextRun>
		'                  <Value>some text</Value>
		'                  <Style>
		'                    <FontFamily>Arial</FontFamily>
		'                    <FontSize>10pt</FontSize>
		'                  </Style>
		'                </TextRun>
		'              </TextRuns>
		'              <Style>
		'                <TextAlign>Left</TextAlign>
		'              </Style>
		'            </Paragraph>
		'          </Paragraphs>
		'          <Style>
		'            <PaddingLeft>2pt</PaddingLeft>
		'            <PaddingRight>2pt</PaddingRight>
		'            <PaddingTop>2pt</PaddingTop>
		'            <PaddingBottom>2pt</PaddingBottom>
		'          </Style>
		'        </Textbox>
		'      </CellContents>
		'    </TablixCell>
		'   <TablixCell />
		'   <TablixCell />
		'  </TablixCells>
		'</TablixRow>

		With xmlWriter
			.WriteStartElement("TablixRow")
			If IncludeHeadingSpaceRow = True Then
				' The heading space row uses PaperHeadingSpace only when it is greater than 0, and
				' otherwise 0.07938. Other rows are a fixed FormatMeasurementForRDL(25) high,
				' which is what the call in WriteTablixBody uses.
				Dim m_sngGapBetweenTopAndHeading As Single = 0.07938
				If ReportRow.PaperHeadingSpace IsNot Nothing Then
					If ReportRow.PaperHeadingSpace > 0 Then
						m_sngGapBetweenTopAndHeading = ReportRow.PaperHeadingSpace
					End If
				End If
				.WriteElementString("Height", CCCRDLLibrary.FormatSizeToCMForRDL(m_sngGapBetweenTopAndHeading))
			Else
				.WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(25))
			End If
			.WriteStartElement("TablixCells")

			.WriteStartElement("TablixCell")
			.WriteStartElement("CellContents")
			.WriteStartElement("Textbox") : .WriteAttributeString("Name", TextBoxName)
			.WriteElementString("CanGrow", "true")
			.WriteElementString("KeepTogether", "true")
			.WriteStartElement("Paragraphs")
			.WriteStartElement("Paragraph")
			.WriteStartElement("TextRuns")
			.WriteStartElement("TextRun")
			.WriteElementString("Value", GetFooterNotesText())
			.WriteStartElement("Style")
			.WriteElementString("FontFamily", CCCRDLGenerator.DefaultFontName)
			.WriteElementString("FontWeight", CCCRDLLibrary.FormatFontWeightForRDL(IsFontWeightBold))
			' DefaultFontSize must have a value; InitialiseChart sets it from its argument.
			.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CSng(DefaultFontSize.Value)))
			Dim IsUnderline = False : If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextIsUnderline IsNot Nothing Then IsUnderline = rowReportColumnToCopy.TextIsUnderline
			.WriteElementString("TextDecoration", CCCRDLLibrary.FormatTextDecorationForRDL(IsUnderline))
			Dim IsFontStyleItalic = False : If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextIsItalic IsNot Nothing Then IsFontStyleItalic = rowReportColumnToCopy.TextIsItalic
			.WriteElementString("FontStyle", CCCRDLLibrary.FormatFontStyleForRDL(IsFontStyleItalic))

			If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextFontColour IsNot Nothing Then
				.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(rowReportColumnToCopy.TextFontColour))
			End If

			.WriteEndElement() 'Style
			.WriteEndElement()	'TextRun
			.WriteEndElement()	'TextRuns
			.WriteStartElement("Style")
			.WriteElementString("TextAlign", CCCRDLLibrary.FormatTextAlignForRDL(TextAlign.Left))
			.WriteEndElement()	'Style

			If LeftIndent > 0 Then .WriteElementString("LeftIndent", CCCRDLLibrary.FormatSizeToCMForRDL(LeftIndent))

			.WriteEndElement()	'Paragraph
			.WriteEndElement()	'Paragraphs
			.WriteStartElement("Style")



			If ShouldShowTextboxLine Then
				If IsTopBorder Then
					.WriteStartElement("TopBorder")
				Else
					.WriteStartElement("BottomBorder")
				End If
				.WriteElementString("Style", "Solid")
				.WriteElementString("Width", "2pt")
				.WriteElementString("Color", "Black")


				.WriteEndElement()

			End If


			If rowReportColumnToCopy IsNot Nothing AndAlso rowReportColumnToCopy.TextBackColour IsNot Nothing Then
				.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(rowReportColumnToCopy.TextBackColour))
			End If
			CCCRDLLibrary.WritePaddingSection(xmlWriter, 3)

			.WriteEndElement()	'Style
			.WriteEndElement()	'Textbox
			.WriteEndElement()	'CellContents
			' The single cell spans all three columns. The two empty cells after it keep the cell
			' count equal to the column count.
			.WriteElementString("ColSpan", "3")

			.WriteEndElement()	'TablixCell


			For i As Integer = 1 To 2
				.WriteStartElement("TablixCell")
				.WriteEndElement()	'TablixCell
			Next
			.WriteEndElement()	'TablixCells
			.WriteEndElement()	'TablixRow
		End With
	End Sub

	''' <summary>
	''' Writes category hierarchy part of chart to the RDL writer based on a list of columns
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="CategorySuffix">A suffix appended to the category name, e.g. "X" will give a child X</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartCategoryHierarchySection_SubCategorySection(ByVal ChartWriter As XmlWriter, ByVal lstColumns As ArrayList, ByVal CategorySuffix As String)

		'Start Category Hierarchy Tag
		ChartWriter.WriteStartElement("ChartMembers")
		ChartWriter.WriteStartElement("ChartMember")

		' With no category columns, a single group with an empty expression and an empty label is
		' written, so the chart still has one category member.
		If lstColumns.Count = 0 Then
			ChartWriter.WriteStartElement("Group")
			ChartWriter.WriteAttributeString("Name", "Chart" & GetRDLSuffix() & "_Category" & CategorySuffix & "Group1")

			ChartWriter.WriteStartElement("GroupExpressions")
			ChartWriter.WriteElementString("GroupExpression", "")
			ChartWriter.WriteEndElement()	'GroupExpressions
			ChartWriter.WriteEndElement() 	'Group
			ChartWriter.WriteElementString("Label", "")
			ChartWriter.WriteElementString("DataElementOutput", "Output")
		Else
			Dim i As Integer = 0
			Dim strDataViewColumnName As String = Nothing
			'Get column name for first column from datasoure
			Dim rowDataViewColumn As CCC_DataView_ColumnRow = DirectCast(lstColumns(i), CCC_DataView_ColumnRow)
			strDataViewColumnName = rowDataViewColumn.Caption
			Dim rowReportColumn As CCC_Report_ColumnRow = TryCast(rowDataViewColumn.AvailableColumn, CCC_Report_ColumnRow)
			' The chosen caption sets both the field name and the label. ChartCaption is used only
			' when it is non-empty and no chart column uses custom aggregation; otherwise the
			' report column Caption is used.
			If rowReportColumn IsNot Nothing Then
				If Not Report.HasAtLeastOneChartColumnUsingCustomAggregation AndAlso Len(rowReportColumn.ChartCaption) > 0 Then
					strDataViewColumnName = rowReportColumn.ChartCaption
				Else
					strDataViewColumnName = rowReportColumn.Caption
				End If
			End If

			' i is always 0. Each call handles the head of the list, and the recursion removes
			' that head from the caller's ArrayList. Child ChartMembers are written inside this
			' ChartMember before its Label, so the last column ends up innermost.
			Dim IsLastColumn As Boolean = (i = lstColumns.Count - 1)

			Dim strExpression As String = "Fields!" & CCCRDLLibrary.CleanColumnName(strDataViewColumnName) & ".Value"

			' Groups are numbered by depth, starting at 1. With three category columns the calls
			' see 3, 2 and 1 remaining columns, so they write Group1, Group2 and Group3 while
			' m_ChartColumnCount stays 3.
			WriteChartCategoryHierarchySection_SubCategorySection_GroupSection(ChartWriter, m_ChartColumnCount - lstColumns.Count + 1, strDataViewColumnName, CategorySuffix)


			If Not IsLastColumn Then
				'If more children
				'Remove top column
				lstColumns.RemoveAt(0)
				'Recursively call function - with list of columns not including first column (which was just done as group)
				WriteChartCategoryHierarchySection_SubCategorySection(ChartWriter, lstColumns, "")
			End If

			' Formatting is looked up by the resolved caption. Len of Nothing is 0, so a missing
			' report column or format skips the first branch. Boolean columns and columns with
			' expression text keep the raw field. With format N2 the label becomes
			' Format(<converted field>,"N2").
			Dim rowReportColumnForDataViewColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(strDataViewColumnName)
			Dim strFormat As String = Nothing : If rowReportColumnForDataViewColumn IsNot Nothing Then strFormat = CCCFieldLibrary.GetFormat(rowReportColumnForDataViewColumn)
			If Len(strFormat) > 0 _
			AndAlso rowReportColumnForDataViewColumn.IsReportColumnExpressionTextSet = False _
			AndAlso (Len(rowReportColumnForDataViewColumn.CodeDataType) = 0 OrElse rowReportColumnForDataViewColumn.CodeDataType.ToLower <> GetType(Boolean).ToString.ToLower) Then
				Dim TypeToConvertTo As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(rowReportColumnForDataViewColumn.CodeDataType)
				strExpression = CCCRDLLibrary.ConvertExpressionToDataType(strExpression, TypeToConvertTo)
				strExpression = "Format(" & strExpression & ",""" & strFormat & """)"
			ElseIf rowReportColumnForDataViewColumn IsNot Nothing _
			  AndAlso rowReportColumnForDataViewColumn.UseSnapshotIDDefaultExpressionText = True Then
				' Snapshot ID default columns are labelled as dates in day/month/year form.
				strExpression = CCCRDLLibrary.ConvertExpressionToDataType(strExpression, GetType(Date))
				strExpression = "Format(" & strExpression & ",""dd/MM/yyyy"")"
			End If

			' The group expression already starts with "=", but this label expression does not, so
			' the prefix is added here.
			ChartWriter.WriteElementString("Label", "=" + strExpression)
			ChartWriter.WriteElementString("DataElementOutput", "Output")


		End If

		'End Category Hierarchy Tag
		ChartWriter.WriteEndElement()	'ChartMember
		ChartWriter.WriteEndElement()	'ChartMembers

	End Sub

	''' <summary>
	''' Writes a group variable section for the category hierarchy section
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="GroupCount"></param>
	''' <param name="DataViewColumnName">Column name of the datasource columnm</param>
	''' <param name="CategorySuffix">A suffix appended to the category name, e.g. "X" will give a child X</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartCategoryHierarchySection_SubCategorySection_GroupSection(ByVal ChartWriter As XmlWriter, ByVal GroupCount As Integer, ByVal DataViewColumnName As String, ByVal CategorySuffix As String)
		Dim strExpression As String = "=Fields!" & CCCRDLLibrary.CleanColumnName(DataViewColumnName) & ".Value" ' therefore cannot assume columnname = caption 

		ChartWriter.WriteStartElement("Group")
		ChartWriter.WriteAttributeString("Name", "Chart" & GetRDLSuffix() & "_Category" & CategorySuffix & "Group" & GroupCount.ToString)

		ChartWriter.WriteStartElement("GroupExpressions")
		ChartWriter.WriteElementString("GroupExpression", strExpression)
		ChartWriter.WriteEndElement()	'GroupExpressions
		ChartWriter.WriteEndElement() 	'Group
	End Sub


	''' <summary>
	''' Write series hierarchy part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartSeriesHierarchySection(ByVal ChartWriter As XmlWriter)

		'Start Category Hierarchy Tag
		ChartWriter.WriteStartElement("ChartSeriesHierarchy")

		'Now get Columns and write Category Hierarchy Section
		Dim lstColumns As IEnumerable(Of CCC_DataView_ColumnRow) = GetChartXAxisSeriesColumns()

		'Count the columns
		m_ChartSeriesColumnCount = lstColumns.Count()

		'Now write the sub category section
		Dim l As New ArrayList()
		'Pase lstColumns data into arraylist as otherwise error...
		For Each objColumn As CCC_DataView_ColumnRow In lstColumns
			l.Add(objColumn)
		Next
		WriteChartSeriesHierarchySection_SubCategorySection(ChartWriter, l)

		'End Category Hierarchy Tag
		ChartWriter.WriteEndElement() 	'ChartSeriesHierarchy
	End Sub

	''' <summary>
	''' Writes category hierarchy part of chart to the RDL writer based on a list of columns
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartSeriesHierarchySection_SubCategorySection(ByVal ChartWriter As XmlWriter, ByVal lstColumns As ArrayList)

		' With no series columns, the Y columns become the series members directly and no group is
		' written. WriteChartLabels opens its own ChartMembers, so the method exits before the
		' wrapper below is written.
		If lstColumns.Count = 0 Then

			Dim lstYAxisColumns = GetChartYAxisColumns()
			WriteChartLabels(ChartWriter, lstYAxisColumns)
			Exit Sub
		End If


		'Start Category Hierarchy Tag
		ChartWriter.WriteStartElement("ChartMembers")
		ChartWriter.WriteStartElement("ChartMember")

		Dim i As Integer = 0
		Dim strDataViewColumnName As String = Nothing
		'Get column name for first column from datasource
		Dim rowDataViewColumn As CCC_DataView_ColumnRow = DirectCast(lstColumns(i), CCC_DataView_ColumnRow)
		strDataViewColumnName = rowDataViewColumn.Caption
		Dim rowReportColumn As CCC_Report_ColumnRow = TryCast(rowDataViewColumn.AvailableColumn, CCC_Report_ColumnRow)
		If rowReportColumn IsNot Nothing Then
			If Not Report.HasAtLeastOneChartColumnUsingCustomAggregation AndAlso Len(rowReportColumn.ChartCaption) > 0 Then
				strDataViewColumnName = rowReportColumn.ChartCaption
			Else
				strDataViewColumnName = rowReportColumn.Caption
			End If
		End If


		Dim IsLastColumn As Boolean = (i = lstColumns.Count - 1)

		Dim strExpression As String = "Fields!" & CCCRDLLibrary.CleanColumnName(strDataViewColumnName) & ".Value"

		' Series groups reuse the category group writer with the suffix "Series". They are
		' therefore named ..._CategorySeriesGroup1, 2, and so on, which keeps them apart from the
		' category group names.
		WriteChartCategoryHierarchySection_SubCategorySection_GroupSection(ChartWriter, m_ChartSeriesColumnCount - lstColumns.Count + 1, strDataViewColumnName, "Series")

		If Not IsLastColumn Then
			'If more children

			'Remove top column
			lstColumns.RemoveAt(0)
			'Recursively call function - with list of columns not including first column (which was just done as group)
			WriteChartSeriesHierarchySection_SubCategorySection(ChartWriter, lstColumns)
		Else
			'This case will be in effect: Series not defined, at least one year is selected. Make sure that the years appear on the Chart Labels
			'Data appears correctly.
			Dim lstYAxisColumns = GetChartYAxisColumns()
			' At the deepest series level, each Y column is added as a leaf member under the last
			' group.
			WriteChartLabels(ChartWriter, lstYAxisColumns)
		End If

		Dim rowReportColumnForDataViewColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(strDataViewColumnName)
		Dim strFormat As String = Nothing : If rowReportColumnForDataViewColumn IsNot Nothing Then strFormat = CCCFieldLibrary.GetFormat(rowReportColumnForDataViewColumn)
		' Unlike category labels, series labels have no snapshot date case, and Boolean columns
		' keep the raw field.
		If Len(strFormat) > 0 _
		AndAlso rowReportColumnForDataViewColumn.IsReportColumnExpressionTextSet = False Then
			If Len(rowReportColumnForDataViewColumn.CodeDataType) = 0 OrElse rowReportColumnForDataViewColumn.CodeDataType.ToLower <> GetType(Boolean).ToString.ToLower Then
				Dim TypeToConvertTo As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(rowReportColumnForDataViewColumn.CodeDataType)
				strExpression = CCCRDLLibrary.ConvertExpressionToDataType(strExpression, TypeToConvertTo)
				strExpression = "Format(" & strExpression & ",""" & strFormat & """)"
			End If
		End If
		ChartWriter.WriteElementString("Label", "=" + strExpression)

		'End Category Hierarchy Tag
		ChartWriter.WriteEndElement()	'ChartMember
		ChartWriter.WriteEndElement()	'ChartMembers

	End Sub

	''' <summary>
	''' Writes one ChartMember per column, labelled with the report column's ChartCaption or with
	''' the view caption when that is empty. Each view column is expected to have a report column
	''' with the same caption.
	''' </summary>
	Protected Overridable Sub WriteChartLabels(ByVal ChartWriter As XmlWriter, ByVal XAxisColumns As IEnumerable(Of CCC_DataView_ColumnRow))


		ChartWriter.WriteStartElement("ChartMembers")

		For Each Column As CCC_DataView_ColumnRow In XAxisColumns

			ChartWriter.WriteStartElement("ChartMember")
			Dim Report_Column As CCC_Report_ColumnRow = Report.Columns.FindByCaption(Column.Caption)
			If Len(Report_Column.ChartCaption) > 0 Then
				ChartWriter.WriteElementString("Label", Report_Column.ChartCaption)
			Else
				ChartWriter.WriteElementString("Label", Column.Caption)
			End If

			ChartWriter.WriteEndElement()

		Next

		ChartWriter.WriteEndElement()

	End Sub

	''' <summary>
	''' Write data section of chart part to RDL
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartDataSection(ByVal ChartWriter As XmlWriter)

		ChartWriter.WriteStartElement("ChartData")

		'Commence chart data element
		ChartWriter.WriteStartElement("ChartSeriesCollection")

		Dim i As Integer = 1
		Dim aryChartBarColours(-1) As Drawing.Color
		Dim intSeriesColor As Integer = 0
		' Feature bar colours are used only with the default palette and when feature settings
		' apply; otherwise the array stays empty. A ChartPaletteID of Nothing makes the comparison
		' Nothing, which If treats as False.
		If ReportRow.ChartPaletteID = ChartPalette.DefaultPalette _
		AndAlso CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) _
		AndAlso CCCRDLFeatures.AreAnyChartBarColoursSpecified Then
			aryChartBarColours = CCCRDLFeatures.GetChartBarColoursAsArray()
		End If

		For Each Column As CCC_DataView_ColumnRow In GetChartYAxisColumns()

			'Start Series Tag
			Dim rowReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(Column.Caption)
			Dim strChartDataValueAndPercentage As String = WriteChartDataSection_GetChartDataValue(rowReportColumn, Column)
			Dim intSeparatorIndex As Integer = GetChartDataValueSeparatorIndex(strChartDataValueAndPercentage)
			Dim strChartDataValue As String = strChartDataValueAndPercentage.Substring(0, intSeparatorIndex)
			Dim strChartDataValuePercentage As String = strChartDataValueAndPercentage.Substring(intSeparatorIndex + 1)

			Dim ChartMarkerType As ChartDataMarkerType?

			Dim ShowChartLine As Boolean
			' Only column chart types can mix in line series or markers per column. Bubble charts
			' take the marker but never a line, and every other type gets neither.
			If ReportRow.ChartTypeID = ChartType.ColumnPercentStacked OrElse _
				ReportRow.ChartTypeID = ChartType.ColumnPlain OrElse _
				ReportRow.ChartTypeID = ChartType.ColumnStacked Then
				ShowChartLine = rowReportColumn.ChartShowDataAsLine.GetValueOrDefault()
				ChartMarkerType = rowReportColumn.ChartDataMarkerTypeID
			ElseIf ReportRow.ChartTypeID = ChartType.BubblePlain Then
				ChartMarkerType = rowReportColumn.ChartDataMarkerTypeID
			Else
				ShowChartLine = False
				ChartMarkerType = Nothing
			End If

			ChartWriter.WriteStartElement("ChartSeries")
			ChartWriter.WriteAttributeString("Name", String.Format("Series{0}", i) & GetRDLSuffix)

			'Start ChartDataPoints Tag
			ChartWriter.WriteStartElement("ChartDataPoints")
			'Start ChartDataPoint Tag
			ChartWriter.WriteStartElement("ChartDataPoint")
			'Start ChartDataPointValues Tag
			ChartWriter.WriteStartElement("ChartDataPointValues")

			ChartWriter.WriteElementString("Y", strChartDataValue)

			'Chart Bubbles Support
			Dim rowReportColumnForBubbles As CCC_Report_ColumnRow = (From Column_Query In Report.Columns.SelectOrdered() Where Column_Query.ChartShowDataAsLine.GetValueOrDefault() AndAlso Column_Query.ReportColumnOrder.GetValueOrDefault() > rowReportColumn.ReportColumnOrder.GetValueOrDefault()).FirstOrDefault()
			' A size is added for any chart type when a column later in report order is shown as a
			' line; the first such column supplies the size. Passing Nothing for the view column
			' makes a custom-aggregation report take its name from
			' GetValidColumnNameForChartOnlyOrDashboardReport.
			If rowReportColumnForBubbles IsNot Nothing Then
				Dim strChartDataValueWholeTable As String = WriteChartDataSection_GetChartDataValue(rowReportColumnForBubbles, Nothing)
				Dim intSeparatorIndexForBubbles As Integer = GetChartDataValueSeparatorIndex(strChartDataValueWholeTable)
				Dim strChartDataValueForBubbles As String = strChartDataValueWholeTable.Substring(0, intSeparatorIndexForBubbles)
				Dim strChartDataValueForBubblesPercentage As String = strChartDataValueWholeTable.Substring(intSeparatorIndexForBubbles + 1)
				ChartWriter.WriteElementString("Size", strChartDataValueForBubbles)
			End If

			'Close ChartDataPointValues Tag
			ChartWriter.WriteEndElement()

			' ChartShowAxisLabels controls the per-point data labels here. When it is off, an
			' empty ChartDataLabel element is written.
			If ReportRow.ChartShowAxisLabels = True Then
				'Legends
				ChartWriter.WriteStartElement("ChartDataLabel")
				Dim strFormat As String = CCCFieldLibrary.GetFormat(rowReportColumn)
				If ShouldformatBeRemovedFromColumn(rowReportColumn, True) Then
					strFormat = Nothing
				End If
				' Chart types without a scale can show a label as a percentage of the chart total:
				' Format P, with the percentage expression as the label text. Otherwise the point
				' value itself is used as the label.
				If Not CCCRDLLibrary.HasScale(ReportRow.ChartTypeID) Then
					If rowReportColumn.ChartShowPieLabelAsPercentage = True Then
						ChartWriter.WriteStartElement("Style")
						ChartWriter.WriteElementString("Format", "P")
						If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
							If CCCRDLFeatures.DefaultTextForeColour IsNot Nothing Then
								ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb))
							End If
						End If

						If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
							If CCCRDLFeatures.DefaultTextBackColour IsNot Nothing Then
								ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextBackColour.Value.ToArgb))
							End If
						End If
						ChartWriter.WriteEndElement()	'Style

						WriteChartDataLabel(ChartWriter, strChartDataValuePercentage)
					Else
						ChartWriter.WriteStartElement("Style")
						If LoadInDashboard Then ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSizeDashboardChart))
						If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
							ChartWriter.WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(LoadInDashboard))
						End If
						If Len(strFormat) > 0 Then
							ChartWriter.WriteElementString("Format", strFormat)
						End If
						If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
							If CCCRDLFeatures.DefaultTextForeColour IsNot Nothing Then
								ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb))
							End If
						End If

						If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
							If CCCRDLFeatures.DefaultTextBackColour IsNot Nothing Then
								ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextBackColour.Value.ToArgb))
							End If
						End If
						ChartWriter.WriteEndElement()	'Style
						ChartWriter.WriteElementString("UseValueAsLabel", "true")
					End If
				Else
					ChartWriter.WriteStartElement("Style")
					If LoadInDashboard Then ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSizeDashboardChart))
					If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
						ChartWriter.WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(LoadInDashboard))
					End If
					If Len(strFormat) > 0 Then
						ChartWriter.WriteElementString("Format", strFormat)
					End If
					If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
						If CCCRDLFeatures.DefaultTextForeColour IsNot Nothing Then
							ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb))
						End If
					End If

					If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
						If CCCRDLFeatures.DefaultTextBackColour IsNot Nothing Then
							ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextBackColour.Value.ToArgb))
						End If
					End If
					ChartWriter.WriteEndElement()	'Style
					ChartWriter.WriteElementString("UseValueAsLabel", "true")
				End If
				ChartWriter.WriteElementString("Position", "Auto")
				ChartWriter.WriteElementString("Visible", "true")
				ChartWriter.WriteEndElement()	'ChartDataLabel
			Else
				ChartWriter.WriteElementString("ChartDataLabel", "")
			End If

			'Drill down for charts which are not on dashboards
			If LoadInDashboard = False Then
				WriteDrillThroughAction(ChartWriter, rowReportColumn)
			End If



			ChartWriter.WriteStartElement("Style")
			' With the report palette, the colour comes from ChartColour, then from
			' TextBackColour. If neither is set, a line series gets Gray as its line colour. Other
			' series write Color only when GetChartDataColour returns a non-blank value, and the
			' fill falls back to Gray.
			If ReportRow.ChartPaletteID IsNot Nothing AndAlso ReportRow.ChartPaletteID = ChartPalette.ReportPalette Then
				Dim intChartColour As Integer? = rowReportColumn.ChartColour
				If Not intChartColour.HasValue Then intChartColour = rowReportColumn.TextBackColour
				Dim strChartColour As String = Nothing
				If Not intChartColour.HasValue Then
					If ShowChartLine Then
						strChartColour = GetChartDataColour(rowReportColumn, System.Drawing.Color.Gray.ToArgb, True)
					Else
						strChartColour = GetChartDataColour(rowReportColumn, Nothing, True)
					End If
					If Not CCCBlankLibrary.IsBlank(strChartColour) Then ChartWriter.WriteElementString("Color", strChartColour)
					ChartWriter.WriteElementString("BackgroundColor", GetChartDataColour(rowReportColumn, System.Drawing.Color.Gray.ToArgb, True))
				Else
					ChartWriter.WriteElementString("Color", GetChartDataColour(rowReportColumn, intChartColour.Value, True))
					'Show chart bars next to textboxes
					ChartWriter.WriteElementString("BackgroundColor", GetChartDataColour(rowReportColumn, intChartColour.Value, True))
				End If
			ElseIf aryChartBarColours.Length > 0 Then


				' Colours cycle per series. With three colours and five series, the indexes run 0,
				' 1, 2, 0, 1. The index advances only for series that reach this branch.
				ChartWriter.WriteElementString("Color", GetChartDataColour(rowReportColumn, aryChartBarColours(intSeriesColor).ToArgb, True))
				ChartWriter.WriteElementString("BackgroundColor", GetChartDataColour(rowReportColumn, aryChartBarColours(intSeriesColor).ToArgb, True))

				intSeriesColor += 1
				If intSeriesColor >= aryChartBarColours.Length Then
					intSeriesColor = 0
				End If
			End If

			' AndAlso binds tighter than OrElse, so this reads: (borders on and no marker) or a
			' line series or a line chart type. Line series therefore always get a Border element,
			' which is written empty when ChartShowBorders is off.
			If ReportRow.ChartShowBorders = True AndAlso ChartMarkerType Is Nothing OrElse ShowChartLine OrElse _
				ReportRow.ChartTypeID = ChartType.LineSmooth OrElse ReportRow.ChartTypeID = ChartType.LinePlain Then


				ChartWriter.WriteStartElement("Border")

				If ReportRow.ChartShowBorders = True Then
					ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(Drawing.Color.Black.ToArgb))
					If LoadInDashboard Then
						If ShowChartLine OrElse _
							  ReportRow.ChartTypeID = ChartType.LineSmooth OrElse ReportRow.ChartTypeID = ChartType.LinePlain Then
							ChartWriter.WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(2))
						End If
					End If
				End If

				'End Border Tag
				ChartWriter.WriteEndElement()

			ElseIf ChartMarkerType IsNot Nothing Then
				ChartWriter.WriteStartElement("Border")
				ChartWriter.WriteElementString("Style", "None")

				ChartWriter.WriteEndElement()	'Border
			End If


			ChartWriter.WriteEndElement()	'Style



			'ChartMarker
			If ChartMarkerType IsNot Nothing Then

				ChartWriter.WriteStartElement("ChartMarker")

				Dim strMarkerType As String

				Select Case ChartMarkerType.Value
					Case ChartDataMarkerType.Circle
						strMarkerType = "Circle"

					Case ChartDataMarkerType.Cross
						strMarkerType = "Cross"

					Case ChartDataMarkerType.Diamond
						strMarkerType = "Diamond"

					Case ChartDataMarkerType.Star10
						strMarkerType = "Star10"

					Case ChartDataMarkerType.Star4
						strMarkerType = "Star4"

					Case ChartDataMarkerType.Star5
						strMarkerType = "Star5"

					Case ChartDataMarkerType.Star6
						strMarkerType = "Star6"

					Case ChartDataMarkerType.Triangle
						strMarkerType = "Triangle"

					' Marker types not listed above are written as Square.
					Case Else
						strMarkerType = "Square"

				End Select

				ChartWriter.WriteElementString("Type", strMarkerType)
				ChartWriter.WriteElementString("Size", ChartDataMarkerSizePoints.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt")
			Else
				'Add marker to get rid of warning ela.
				ChartWriter.WriteStartElement("ChartMarker")
			End If

			' Both branches leave ChartMarker open. This empty Style and the end element close
			' whichever one was started.
			ChartWriter.WriteElementString("Style", "")
			ChartWriter.WriteEndElement()	'ChartMarker

			'Close ChartDataPoint Tag
			ChartWriter.WriteEndElement()	'ChartDataPoint
			'Close ChartDataPoints Tag
			ChartWriter.WriteEndElement()	'ChartDataPoints

			' A series with a line or marker is drawn as Line, except on bubble charts, where
			' markers keep the bubble type. A ChartTypeID of Nothing compares as the default value
			' here and then falls back to Column/Plain.
			If (ShowChartLine OrElse ChartMarkerType IsNot Nothing) AndAlso ReportRow.ChartTypeID.GetValueOrDefault() <> ChartType.BubblePlain Then
				ChartWriter.WriteElementString("Type", "Line")
			ElseIf ReportRow.ChartTypeID Is Nothing Then
				ChartWriter.WriteElementString("Type", "Column")
				ChartWriter.WriteElementString("Subtype", "Plain")
			ElseIf ReportRow.ChartTypeID IsNot Nothing Then
				Dim TypeAndSubType = CCCRDLLibrary.GetChartTypeAndSubType(ReportRow.ChartTypeID.Value)
				ChartWriter.WriteElementString("Type", TypeAndSubType(0))
				ChartWriter.WriteElementString("Subtype", TypeAndSubType(1))
			End If

			WriteChartCustomAttributes(ChartWriter)

			ChartWriter.WriteElementString("ValueAxisName", "Primary")
			ChartWriter.WriteElementString("CategoryAxisName", "Primary")

			'Chart Smart Label Start
			ChartWriter.WriteStartElement("ChartSmartLabel")
			ChartWriter.WriteElementString("CalloutLineAnchor", "None")
			ChartWriter.WriteElementString("CalloutStyle", "None")
			ChartWriter.WriteElementString("CalloutLineColor", "Transparent")

			ChartWriter.WriteEndElement()	'ChartSmartLabel
			'Close ChartSeries Tag
			ChartWriter.WriteEndElement()	'ChartSeries

			i = i + 1
		Next

		'Close ChartSeriesCollection Tag
		ChartWriter.WriteEndElement()	'ChartSeriesCollection

		'Close ChartData Tag
		ChartWriter.WriteEndElement()	'ChartData
	End Sub


	''' <summary>
	''' Where the value and percentage pair from WriteChartDataSection_GetChartDataValue splits.
	''' When both halves are the same expression, the middle comma splits the pair. Otherwise
	''' only the first comma does, so the value half must not contain a comma. The percentage
	''' half may contain one, and does through its ", "Chart1"" scope argument.
	''' </summary>
	Private Shared Function GetChartDataValueSeparatorIndex(ByVal ChartDataValueAndPercentage As String) As Integer
		Dim intHalfLength As Integer = ChartDataValueAndPercentage.Length \ 2
		If ChartDataValueAndPercentage.Length Mod 2 = 1 AndAlso ChartDataValueAndPercentage(intHalfLength) = ","c _
		AndAlso ChartDataValueAndPercentage.Substring(0, intHalfLength) = ChartDataValueAndPercentage.Substring(intHalfLength + 1) Then
			Return intHalfLength
		End If
		Return ChartDataValueAndPercentage.IndexOf(","c)
	End Function

	''' <summary>
	''' Return whole table of Chart Values for each data item - for categorys/axis ticks marks (therefore series = columns
	''' </summary>
	''' <param name="rowReportColumn"></param>
	''' <param name="rowDataViewCol">Null unless we linking to an interim chart (report with chart and table columns)</param>
	''' <remarks>Replace Caption with Column name for Cube View</remarks>
	Protected Overridable Function WriteChartDataSection_GetChartDataValue(ByVal rowReportColumn As CCC_Report_ColumnRow, _
																 ByVal rowDataViewCol As CCC_DataView_ColumnRow) As String

		' Returns: 
		' Most formulae (already surrounded by Sum(convert())) summed
		' i.e. Sum(test) - will be Sum(Convert(...ColumnName...)) - therefore GetValueOrDefault for Doubles always used.


		Dim strChartDataValue As String
		If rowReportColumn.ChartAggregationTypeID.GetValueOrDefault() = AggregateFunction.Custom AndAlso Len(rowReportColumn.ChartAggregationCustomExpressionText) > 0 Then
			strChartDataValue = ("=" & CCCRDLLibrary.ReplaceFieldNames(rowReportColumn.ChartAggregationCustomExpressionText, Report))
			' A custom aggregation expression is used unchanged for both halves, so a percentage
			' label shows the same value as the point.
			Dim strChartDataValuePercentage As String = strChartDataValue
			Return strChartDataValue & "," & strChartDataValuePercentage
		Else
			' When any chart column uses custom aggregation, every other column is aggregated
			' here. It may then be named from the view column caption.
			If Not Report.HasAtLeastOneChartColumnUsingCustomAggregation Then

				If rowReportColumn.ColumnAggregationTypeID IsNot Nothing OrElse (rowReportColumn.ChartAggregationTypeID IsNot Nothing AndAlso rowReportColumn.ChartAggregationTypeID.Value = AggregateFunction.Count) Then

					Dim ColumnName As String = "Fields!" & CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.GetValidColumnNameForChartOnlyOrDashboardReport(rowReportColumn)) & ".Value"

					strChartDataValue = "=" & ColumnName
					' In this branch the value is the raw field with no aggregate, and the
					' percentage always uses SUM.
					Dim strAggregateFunction = ""
					If Len(strAggregateFunction) = 0 Then
						strAggregateFunction = "SUM"
					End If
					' Example for a field Amount:
					' =SUM(Fields!Amount.Value)/SUM(Fields!Amount.Value, "Chart1"), which is the
					' point's share of the total in scope Chart1.
					Dim strChartDataValuePercentage As String = "=" & strAggregateFunction & "(" & ColumnName & ")/" & strAggregateFunction & "(" & ColumnName & ", ""Chart1"")"
					Return strChartDataValue & "," & strChartDataValuePercentage
				Else

					' An empty aggregate name falls back to SUM.
					Dim strAggregateFunction = CCCSQLLanguageWriter.GetAggregateFunction(rowReportColumn.ChartAggregationTypeID.GetValueOrDefault(), DataFilteringType.ADO_NET_InMemory)
					If Len(strAggregateFunction) = 0 Then
						strAggregateFunction = "SUM"
					End If

					Dim ColumnName As String = "Fields!" & CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.GetValidColumnNameForChartOnlyOrDashboardReport(rowReportColumn)) & ".Value"

					strChartDataValue = "=" & strAggregateFunction & "(" & ColumnName & ")"
					Dim strChartDataValuePercentage As String = strChartDataValue & "/" & strAggregateFunction & "(" & ColumnName & ", ""Chart1"")"
					Return strChartDataValue & "," & strChartDataValuePercentage

				End If

			Else

				Dim strAggregateFunction = CCCSQLLanguageWriter.GetAggregateFunction(rowReportColumn.ChartAggregationTypeID.GetValueOrDefault(), DataFilteringType.ADO_NET_InMemory)
				If Len(strAggregateFunction) = 0 Then
					strAggregateFunction = "SUM"
				End If

				Dim strColumnNameUsed As String
				If rowDataViewCol IsNot Nothing Then
					strColumnNameUsed = CCCRDLLibrary.CleanColumnName(rowDataViewCol.Caption)
				Else
					strColumnNameUsed = CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.GetValidColumnNameForChartOnlyOrDashboardReport(rowReportColumn))
				End If

				Dim ColumnName As String = "Fields!" & strColumnNameUsed & ".Value"

				strChartDataValue = "=" & strAggregateFunction & "(" & ColumnName & ")"
				Dim strChartDataValuePercentage = strChartDataValue & "/" & strAggregateFunction & "(" & ColumnName & ", ""Chart1"")"
				Return strChartDataValue & "," & strChartDataValuePercentage


			End If

		End If

	End Function

	''' <summary>
	''' Write chart areas part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartAreasSection(ByVal ChartWriter As XmlWriter)
		ChartWriter.WriteStartElement("ChartAreas")
		ChartWriter.WriteStartElement("ChartArea")
		ChartWriter.WriteAttributeString("Name", "Default")

		ChartWriter.WriteStartElement("ChartCategoryAxes")
		WriteChartAxisSubSection(ChartWriter, "Category")
		ChartWriter.WriteEndElement()
		ChartWriter.WriteStartElement("ChartValueAxes")
		WriteChartAxisSubSection(ChartWriter, "Value")
		ChartWriter.WriteEndElement()

		ChartWriter.WriteStartElement("ChartThreeDProperties")
		' A ReportHasData of Nothing counts as having data, so 3D is switched off only when it is
		' explicitly False. Scaled chart types get a shallower depth (10 or 30) than the others
		' (30 or 60).
		If ReportHasData Is Nothing OrElse ReportHasData Then
			Select Case ReportRow.Chart3DOptions.GetValueOrDefault()
				Case Chart3DOptions.Subtle3D

					If CCCRDLLibrary.HasScale(ReportRow.ChartTypeID) Then
						ChartWriter.WriteElementString("DepthRatio", "10")
					Else
						ChartWriter.WriteElementString("DepthRatio", "30")
					End If
					ChartWriter.WriteElementString("Enabled", "true")
					ChartWriter.WriteElementString("Rotation", "20")
					ChartWriter.WriteElementString("Inclination", "20")

					ChartWriter.WriteElementString("ProjectionMode", "Oblique")

				Case Chart3DOptions.Obvious3D
					If CCCRDLLibrary.HasScale(ReportRow.ChartTypeID) Then
						ChartWriter.WriteElementString("DepthRatio", "30")
					Else
						ChartWriter.WriteElementString("DepthRatio", "60")
					End If
					ChartWriter.WriteElementString("Enabled", "true")
					ChartWriter.WriteElementString("Rotation", "30")
					ChartWriter.WriteElementString("Inclination", "30")
					ChartWriter.WriteElementString("ProjectionMode", "Oblique")

				' None writes no 3D elements. The shading, wall and clustering settings below are
				' written in every case.
				Case Chart3DOptions.None
			End Select
		End If


		ChartWriter.WriteElementString("Shading", "Simple")
		ChartWriter.WriteElementString("WallThickness", "1")
		ChartWriter.WriteElementString("Clustered", "true")

		ChartWriter.WriteEndElement()

		'Write the chart background colour
		If Not CCCRDLLibrary.HasScale(ReportRow.ChartTypeID) Then
			' Chart types without a scale get their chart area background here. Scaled types get
			' it from WriteChartAxis_ChartAreaBackgroundColour, so exactly one Style is written.
			ChartWriter.WriteStartElement("Style")
			If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
				If CCCRDLFeatures.DefaultChartBackgroundColour IsNot Nothing Then
					ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultChartBackgroundColour.Value.ToArgb))
				Else
					' #00ffffff is white with zero alpha, which makes it transparent.
					ChartWriter.WriteElementString("BackgroundColor", "#00ffffff")
				End If
			Else
				ChartWriter.WriteElementString("BackgroundColor", "#00ffffff")
			End If
			ChartWriter.WriteElementString("BackgroundGradientType", "None")
			ChartWriter.WriteEndElement()
		End If

		WriteChartAxis_ChartAreaBackgroundColour(ChartWriter)
		'End charts
		ChartWriter.WriteEndElement()
		ChartWriter.WriteEndElement()

	End Sub

	''' <summary>
	''' Write chart legends part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartLegendsSection(ByVal ChartWriter As XmlWriter)

		'Chart Legends Start
		ChartWriter.WriteStartElement("ChartLegends")

		'Chart Legend Start
		ChartWriter.WriteStartElement("ChartLegend")
		ChartWriter.WriteAttributeString("Name", "Default")
		If LoadInDashboard = False Then
			' Outside dashboards ChartShowLegend must have a value, because .Value on an empty
			' nullable throws. In dashboards this section is reached only when
			' ChartShowLegendDashBoard is True, and no Hidden element is written.
			If ReportRow.ChartShowLegend.Value = False Then
				ChartWriter.WriteElementString("Hidden", "true")
			End If
		End If
		'CS262. We want to show Legends in a Dashboard.

		WriteStyle_BorderStyleSubSection(ChartWriter, True)

		' Dashboards place the legend across the top as a wide table. Other charts keep a single
		' column on the right.
		If LoadInDashboard Then
			ChartWriter.WriteElementString("Position", "TopCenter")
			ChartWriter.WriteElementString("Layout", "WideTable")
		Else
			ChartWriter.WriteElementString("Position", "RightCenter")
			ChartWriter.WriteElementString("Layout", "Column")
		End If

		ChartWriter.WriteStartElement("ChartLegendTitle")
		ChartWriter.WriteElementString("Caption", "")
		' The legend title uses the dashboard legend size on every chart, not only in dashboards.
		WriteStyle_TextStyleSubSection(ChartWriter, FontSizeDashboardLegend, True, False, "Center")
		'End ChartLegendTitle Tag
		ChartWriter.WriteEndElement()

		ChartWriter.WriteElementString("AutoFitTextDisabled", "true")
		'End ChartLegend Tag
		ChartWriter.WriteEndElement()

		'End ChartLegends Tag
		ChartWriter.WriteEndElement()
	End Sub

	''' <summary>
	''' Write border skin part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartBorderSkinSection(ByVal ChartWriter As XmlWriter)

	End Sub

	''' <summary>
	''' Write no data message part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartNoDataMessageSection(ByVal ChartWriter As XmlWriter)
		'Chart No Data Master Start
		ChartWriter.WriteStartElement("ChartNoDataMessage")
		ChartWriter.WriteAttributeString("Name", "NoDataMessage")
		ChartWriter.WriteElementString("Caption", "No Data Available")
		ChartWriter.WriteStartElement("Style")
		ChartWriter.WriteElementString("BackgroundGradientType", "None")
		ChartWriter.WriteElementString("TextAlign", "General")
		ChartWriter.WriteElementString("VerticalAlign", "Top")

		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultMessageForeColour IsNot Nothing Then
				ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultMessageForeColour.Value.ToArgb))
			End If
		End If
		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultMessageBackColour IsNot Nothing Then
				ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultMessageBackColour.Value.ToArgb))
			End If
		End If

		ChartWriter.WriteEndElement()	'Style
		ChartWriter.WriteEndElement()	'ChartNoDataMessage
	End Sub

	''' <summary>
	''' Writes text style sub section
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteStyle_TextStyleSubSection(ByVal ChartWriter As XmlWriter, ByVal FontSize As Single, _
														ByVal IsFontWeightBold As Boolean, ByVal IsFontStyleItalic As Boolean, ByVal TextAlign As String)

		ChartWriter.WriteStartElement("Style")

		ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSize))
		If IsFontWeightBold Then ChartWriter.WriteElementString("FontWeight", "Bold")
		If IsFontStyleItalic Then ChartWriter.WriteElementString("FontStyle", "Italic")
		ChartWriter.WriteElementString("TextAlign", TextAlign)

		ChartWriter.WriteEndElement()	'Style

	End Sub

	''' <summary>
	''' Writes border style sub section
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteStyle_BorderStyleSubSection(ByVal ChartWriter As XmlWriter, ByVal IncludeDefaultFont As Boolean)

		ChartWriter.WriteStartElement("Style")

		ChartWriter.WriteStartElement("Border")
		If LoadInDashboard Then
			ChartWriter.WriteElementString("Style", "None")
		Else
			ChartWriter.WriteElementString("Style", "Solid")
		End If
		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultChartBorderColour IsNot Nothing Then
				ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultChartBorderColour.Value.ToArgb))
			Else
				ChartWriter.WriteElementString("Color", "Gray")
			End If
		Else
			ChartWriter.WriteElementString("Color", "Gray")
		End If
		'End Border Tag
		ChartWriter.WriteEndElement()

		' The legend passes True, so it always gets a font family. Grid lines and tick marks pass
		' False and get one only in dashboards.
		If IncludeDefaultFont OrElse LoadInDashboard Then ChartWriter.WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(LoadInDashboard))
		If LoadInDashboard Then ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSizeDashboardLegend))
		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultTextForeColour IsNot Nothing Then
				ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb))
			End If
		End If

		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultTextBackColour IsNot Nothing Then
				ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultTextBackColour.Value.ToArgb))
			End If
		End If

		ChartWriter.WriteEndElement()	'Style

	End Sub

	''' <summary>
	''' Write either category axis or value axis part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="AxisName">Name of axis (must be "Value" or "Category")</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartAxisSubSection(ByVal ChartWriter As XmlWriter, ByVal AxisName As String)

		' Axis titles use the dashboard chart font size on every chart. Each axis collection gets
		' both a primary and a secondary axis.
		WriteChartAxis_PrimarySubSection(ChartWriter, AxisName, "", FontSizeDashboardChart)

		WriteChartAxis_SecondarySubSection(ChartWriter, "", FontSizeDashboardChart)

	End Sub

	''' <summary>
	''' Write axis title child sub section of chart axis section to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="Caption">Caption to use</param>
	''' <param name="FontSize">Font size to use</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartAxis_TitleSubSection(ByVal ChartWriter As XmlWriter, ByVal Caption As String, ByVal FontSize As Single)
		'Start chart axIs
		ChartWriter.WriteStartElement("ChartAxisTitle")
		ChartWriter.WriteElementString("Caption", Caption)
		ChartWriter.WriteStartElement("Style")
		ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSize))
		'End Style tag and ChartAxisTitle
		ChartWriter.WriteEndElement()
		ChartWriter.WriteEndElement()
	End Sub

	''' <summary>
	''' Write primary sub section of axis part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="AxisName">Name of axis (e.g. Value, Category)</param>
	''' <param name="Caption">Caption of title for this axis</param>
	''' <param name="FontSize">Font size used</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartAxis_PrimarySubSection(ByVal ChartWriter As XmlWriter, ByVal AxisName As String, ByVal Caption As String, ByVal FontSize As Single)
		'Start chart axIs
		ChartWriter.WriteStartElement("ChartAxis")
		ChartWriter.WriteAttributeString("Name", "Primary")

		' In dashboards the value axis is hidden when data labels are on. This test ignores case,
		' but the scale settings below need AxisName to be exactly "Value".
		If AxisName.Equals("Value", StringComparison.OrdinalIgnoreCase) AndAlso LoadInDashboard = True Then
			If Report.ReportRow.ChartShowAxisLabels = True Then
				ChartWriter.WriteElementString("Visible", "False")
			End If

		End If


		ChartWriter.WriteStartElement("Style")
		ChartWriter.WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(LoadInDashboard))

		' Scale text colour comes from the report's ChartScaleColour first, then the feature
		' default text colour, then black.
		Dim ScaleTextColour = Drawing.Color.Black.ToArgb
		If ReportRow.ChartScaleColour IsNot Nothing Then
			ScaleTextColour = ReportRow.ChartScaleColour.Value
		ElseIf CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultTextForeColour IsNot Nothing Then
				ScaleTextColour = CCCRDLFeatures.DefaultTextForeColour.Value.ToArgb
			End If
		End If

		ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(ScaleTextColour))
		If LoadInDashboard Then ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSizeDashboardChart))

		''Chart Border Colour
		ChartWriter.WriteStartElement("Border")
		If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) Then
			If CCCRDLFeatures.DefaultChartBorderColour IsNot Nothing Then
				ChartWriter.WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultChartBorderColour.Value.ToArgb))
			Else
				ChartWriter.WriteElementString("Color", "Gray")
			End If
		Else
			ChartWriter.WriteElementString("Color", "Gray")
		End If
		'End Border Tag
		ChartWriter.WriteEndElement()
		ChartWriter.WriteEndElement()
		'Title
		WriteChartAxis_TitleSubSection(ChartWriter, Caption, FontSize)

		If AxisName = "Value" Then

			ChartWriter.WriteElementString("Margin", "True")
			' Range limits come from the overrides first, then the report row. With neither, no
			' Maximum or Minimum element is written.
			If RangeMaxValue IsNot Nothing Then ChartWriter.WriteElementString("Maximum", RangeMaxValue.ToString())
			If RangeMinValue IsNot Nothing Then ChartWriter.WriteElementString("Minimum", RangeMinValue.ToString())
			ChartWriter.WriteElementString("Scalar", "true")

			'Striped Bands (grey and white)
			Dim intInterlacedColor As Integer? = Nothing
			' Interlaced bands are switched on only when the report's GaugeFrameColour is set, and
			' they use that colour.
			If Report.ReportRow.GaugeFrameColour IsNot Nothing Then intInterlacedColor = Report.ReportRow.GaugeFrameColour
			If intInterlacedColor IsNot Nothing Then
				ChartWriter.WriteElementString("Interlaced", "true")
				ChartWriter.WriteElementString("InterlacedColor", CCCRDLLibrary.FormatColourForRDL(intInterlacedColor))
			End If

		Else 'Category
			ChartWriter.WriteElementString("Margin", "False")
			' An interval of 1 asks for a label on every category.
			ChartWriter.WriteElementString("Interval", "1")
		End If


		ChartWriter.WriteStartElement("ChartMajorGridLines")
		If AxisName = "Value" Then
			' ChartShowAxisLines must have a value. It controls the value-axis grid lines and the
			' major tick marks on both axes.
			If ReportRow.ChartShowAxisLines.Value Then
				ChartWriter.WriteElementString("Enabled", "True")
			Else
				ChartWriter.WriteElementString("Enabled", "False")
			End If
		Else
			ChartWriter.WriteElementString("Enabled", "False")
		End If
		WriteStyle_BorderStyleSubSection(ChartWriter, False)
		ChartWriter.WriteElementString("Interval", "NaN")
		ChartWriter.WriteEndElement()


		ChartWriter.WriteStartElement("ChartMajorTickMarks")
		If ReportRow.ChartShowAxisLines.Value Then
			ChartWriter.WriteElementString("Enabled", "True")
			ChartWriter.WriteElementString("Type", "Outside")
		Else
			ChartWriter.WriteElementString("Enabled", "False")
			ChartWriter.WriteElementString("Type", "None")
		End If
		WriteStyle_BorderStyleSubSection(ChartWriter, False)
		ChartWriter.WriteEndElement()


		ChartWriter.WriteStartElement("ChartMinorTickMarks")
		ChartWriter.WriteElementString("Type", "None")
		ChartWriter.WriteEndElement()

		' Labels are hidden on the category axis when there are no X columns, and on the value
		' axis when there are no Y columns. Both lists are rebuilt by these calls.
		If AxisName.IndexOf("Category", 0, StringComparison.OrdinalIgnoreCase) > -1 AndAlso GetChartXAxisColumns.Count = 0 Then
			ChartWriter.WriteElementString("HideLabels", "true")
		ElseIf AxisName.IndexOf("Value", 0, StringComparison.OrdinalIgnoreCase) > -1 AndAlso GetChartYAxisColumns.Count = 0 Then
			ChartWriter.WriteElementString("HideLabels", "true")
		Else
			ChartWriter.WriteElementString("HideLabels", "false")
		End If
		ChartWriter.WriteElementString("PreventFontShrink", "true")
		ChartWriter.WriteElementString("PreventFontGrow", "true")

		ChartWriter.WriteElementString("IncludeZero", "true")  'Idea taken from other report charts (had to check files)

		'End chart axIs
		ChartWriter.WriteEndElement()


	End Sub
	''' <summary>
	''' Returns true if the specified chart column for the report should be generated last (e.g. it must be generated after non line chart columns so it appears on top)
	''' </summary>
	''' <param name="ReportColumn">Report column to check</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function ShouldChartColumnBeGeneratedLast(ByVal ReportColumn As CCC_Report_ColumnRow) As Boolean
		' AndAlso binds tighter than OrElse, so each ChartTypeID test pairs with its own IsNot
		' Nothing check. On a line chart every column qualifies, so the order of the columns is
		' left unchanged.
		If ReportColumn.ChartShowDataAsLine = True OrElse _
			ReportColumn.ChartDataMarkerTypeID IsNot Nothing OrElse _
			ReportRow.ChartTypeID IsNot Nothing AndAlso ReportRow.ChartTypeID.Value = ChartType.LinePlain OrElse _
			ReportRow.ChartTypeID IsNot Nothing AndAlso ReportRow.ChartTypeID.Value = ChartType.LineSmooth Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Returns the visible Y columns that are included in the chart, in view order, with every
	''' column that ShouldChartColumnBeGeneratedLast marks moved to the end. Each group keeps its
	''' relative order. Example: A (bar), B (line), C (bar) gives A, C, B. Series numbering in
	''' WriteChartDataSection follows this order.
	''' </summary>
	Protected Overridable Function GetChartYAxisColumns() As IEnumerable(Of CCC_DataView_ColumnRow)

		Dim lstYAxisColumns As List(Of CCC_DataView_ColumnRow) = (From Expression In ViewForReport.Columns.SelectOrdered _
			   Where String.Equals(Expression.ChartColumnType, "Y", StringComparison.OrdinalIgnoreCase) AndAlso Expression.IsVisible IsNot Nothing AndAlso Expression.IsVisible.Value = True _
			   AndAlso Expression.IncludeInChart IsNot Nothing AndAlso Expression.IncludeInChart.Value = True).ToList()

		'For bubble charts the columns shown as line give the bubble size, so they are not plotted as series.
		If ReportRow.ChartTypeID = ChartType.BubblePlain Then
			' Iterates over a copy, because removing from a List while a For Each walks it throws
			' InvalidOperationException.
			For Each Column As CCC_DataView_ColumnRow In lstYAxisColumns.ToArray()
				If Report.Columns.FindByCaption(Column.Caption).ChartShowDataAsLine = True Then
					lstYAxisColumns.Remove(Column)
				End If
			Next
		End If

		Dim lstHere As New List(Of CCC_DataView_ColumnRow)
		For Each Column As CCC_DataView_ColumnRow In lstYAxisColumns
			Dim rowReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(Column.Caption)
			If ShouldChartColumnBeGeneratedLast(rowReportColumn) = False Then
				lstHere.Add(Column)
			End If

		Next

		For Each Column As CCC_DataView_ColumnRow In lstYAxisColumns
			Dim rowReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(Column.Caption)
			If ShouldChartColumnBeGeneratedLast(rowReportColumn) = True Then
				lstHere.Add(Column)
			End If

		Next

		Return lstHere

	End Function

	''' <summary>
	''' Returns true if the parent data view column for the report column is visible and should be plotted on x axis
	''' </summary>
	''' <param name="ViewColumn">Column of report to use</param>
	''' <param name="IsForSeries">Specifies if the chart is used for a series</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function IsChartXAxisColumnVisible(ByVal ViewColumn As CCC_DataView_ColumnRow, ByVal IsForSeries As Boolean) As Boolean
		If ViewColumn IsNot Nothing Then
			Dim ColumnRow As CCC_Report_ColumnRow = Report.Columns.FindByCaption(ViewColumn.Caption)
			' A column with no FieldWidth, or a FieldWidth of 0, is never plotted on the X axis.
			' Otherwise ChartDisplayAsSeriesGroup puts it in exactly one list: series when True,
			' category when False or Nothing.
			If ColumnRow IsNot Nothing AndAlso ColumnRow.FieldWidth IsNot Nothing AndAlso ColumnRow.FieldWidth.Value > 0 Then
				If ColumnRow.ChartDisplayAsSeriesGroup.GetValueOrDefault() = True AndAlso IsForSeries = True Then
					Return True
				ElseIf ColumnRow.ChartDisplayAsSeriesGroup.GetValueOrDefault() = False AndAlso IsForSeries = False Then
					Return True
				Else
					Return False
				End If
			Else
				Return False
			End If
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Gets the constraint to be used for a data view column
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function GetChartXAxisColumns() As IEnumerable(Of CCC_DataView_ColumnRow)

		' The query is lazy and re-run on each enumeration, so Count and the later loop each read
		' the view again.
		Return From Expression As CCC_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered
			   Where String.Equals(Expression.ChartColumnType, "X", StringComparison.OrdinalIgnoreCase) _
				AndAlso Expression.IsVisible IsNot Nothing AndAlso Expression.IsVisible.Value = True _
				AndAlso Expression.IncludeInChart IsNot Nothing AndAlso Expression.IncludeInChart.Value = True _
				AndAlso IsChartXAxisColumnVisible(Expression, False)

	End Function

	''' <summary>
	''' Gets the constraint to be used for the X axis series
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function GetChartXAxisSeriesColumns() As IEnumerable(Of CCC_DataView_ColumnRow)
		Return From Expression As CCC_DataView_ColumnRow In ViewForReport.Columns.SelectOrdered
			   Where String.Equals(Expression.ChartColumnType, "X", StringComparison.OrdinalIgnoreCase) _
					 AndAlso Expression.IsVisible IsNot Nothing AndAlso Expression.IsVisible.Value = True _
					 AndAlso Expression.IncludeInChart IsNot Nothing AndAlso Expression.IncludeInChart.Value = True _
					 AndAlso IsChartXAxisColumnVisible(Expression, True)

	End Function

	''' <summary>
	''' Write secondary sub section of axis part of chart to the RDL writer
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <param name="Caption">Caption of title for this axis</param>
	''' <param name="FontSize">Font size used</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteChartAxis_SecondarySubSection(ByVal ChartWriter As XmlWriter, ByVal Caption As String, ByVal FontSize As Single)
		'Start chart axIs
		ChartWriter.WriteStartElement("ChartAxis")
		ChartWriter.WriteAttributeString("Name", "Secondary")

		ChartWriter.WriteStartElement("Style")
		ChartWriter.WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(FontSize))
		'End Style tag and ChartAxisTitle
		ChartWriter.WriteEndElement()

		WriteChartAxis_TitleSubSection(ChartWriter, Caption, FontSize)


		ChartWriter.WriteElementString("CrossAt", "NaN")
		ChartWriter.WriteElementString("Location", "Opposite")
		ChartWriter.WriteElementString("Minimum", "NaN")
		ChartWriter.WriteElementString("Maximum", "NaN")
		'End chart axis
		ChartWriter.WriteEndElement()
	End Sub

	''' <summary>
	''' Writes the chart axis for the chart areas section to use the correct chart area background colour
	''' </summary>
	''' <param name="ChartWriter"></param>
	''' <remarks></remarks>
	Private Sub WriteChartAxis_ChartAreaBackgroundColour(ByVal ChartWriter As XmlWriter)
		If CCCRDLLibrary.HasScale(ReportRow.ChartTypeID) Then
			ChartWriter.WriteStartElement("Style")
			' Used only for scaled chart types. The colour comes from the report's
			' ChartBackColour, then the feature chart background, then the feature report
			' background, then white.
			Dim ChartBackgroundColorActual As Integer = System.Drawing.Color.White.ToArgb

			If ReportRow.ChartBackColour IsNot Nothing Then
				ChartBackgroundColorActual = ReportRow.ChartBackColour.Value
			ElseIf CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso CCCRDLFeatures.DefaultChartBackgroundColour IsNot Nothing Then
				ChartBackgroundColorActual = CCCRDLFeatures.DefaultChartBackgroundColour.Value.ToArgb
			ElseIf CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso CCCRDLFeatures.DefaultReportBackgroundColour IsNot Nothing Then
				ChartBackgroundColorActual = CCCRDLFeatures.DefaultReportBackgroundColour.Value.ToArgb
			End If

			ChartWriter.WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(ChartBackgroundColorActual))
			ChartWriter.WriteElementString("BackgroundGradientType", "None")
			ChartWriter.WriteElementString("BackgroundHatchType", "None")
			ChartWriter.WriteEndElement()	'Style
		End If
	End Sub

	''' <summary>
	''' Validates the required parameters for drillthrough and throws exceptions for invalid parameters
	''' </summary>
	''' <param name="Report"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ValidateWriteDrillThroughParameters(ByVal Report As CCCReportDataSet) As CCCBrokenRulesList

		' Runs the drill-through parameter logic for every Y column without writing RDL, and
		' returns the informational rules it raises. A Nothing report throws before the Try is
		' reached.
		CCCCheck.CheckNotNothing(Report, "Report")

		Dim lstBrokenRules As New CCCBrokenRulesList

		' Any exception stops the loop; rules added before it are still returned.
		Try

			' Set things up
			Dim dstUserView As CCCDataViewDataSet = Report.CreateDefaultUserViewForReport(False)
			Dim dstUserViewForReportDataSource As CCCDataViewDataSet = Report.CreateDefaultUserViewForReportDataSource()
			Dim rdlChart As CCCRDLChart = CCCObjectFactory.CreateObject(Of CCCRDLChart)()

			' The chart is set up as a non-dashboard chart with data and no parent dataset,
			' because only the parameter checks are run on it.
			rdlChart.ReportHasData = True
			rdlChart.LoadInDashboard = False
			rdlChart.DashboardScalarWidth = 1
			rdlChart.ScaleRangeMaximumValueOverride = Nothing
			rdlChart.ScaleRangeMinimumValueOverride = Nothing
			rdlChart.InitialiseChart(Report, dstUserView, dstUserViewForReportDataSource, Nothing, New CCCRDLColumnFormatList(), CCCbaseRDL.DefaultFontSize)

			For Each viewColumn As CCC_DataView_ColumnRow In rdlChart.GetChartYAxisColumns()
				Dim ReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByCaption(viewColumn.Caption)

				' Check parameter data
				rdlChart.WriteDrillThroughParameters(ReportColumn, lstBrokenRules)
			Next

		Catch ex As Exception
			'Exception means that we are not writing the drillthrough
		End Try

		Return lstBrokenRules

	End Function


	''' <summary>
	''' Write parameters section of navigate link for drill through
	''' </summary>
	''' <param name="ReportColumn"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function WriteDrillThroughParameters(ByVal ReportColumn As CCC_Report_ColumnRow, ByVal BrokenRules As CCCBrokenRulesList) As String

		' Returns Nothing when the column has no drill-through link, and an empty string when a
		' group-by column cannot be matched in the subreport.
		Dim HasDrillTHroughParams As Boolean = True

		'Make sure datasource link ID exists
		If Not Me.DrillthroughReports_DataSourceLinksForLinkColumns.ContainsKey(ReportColumn.Caption) Then Return Nothing

		Dim URL As New System.Text.StringBuilder
		Dim linkDataSourceID = DrillthroughReports_DataSourceLinksForLinkColumns(ReportColumn.Caption)

		Dim arrGroupByColumnExpressionText As String() = Nothing
		Dim ListColumnNames As New List(Of String)
		' Group-by columns are taken in Report.Columns order, which fixes the order of
		' ReportColumnNames and of the parameters in the link.
		Dim arChartGroupByReportColumns As CCC_Report_ColumnRow() = (From Row As CCC_Report_ColumnRow In Report.Columns Where Row.ChartAggregationTypeID IsNot Nothing AndAlso Row.ChartAggregationTypeID = AggregateFunction.GroupBy).ToArray()
		If arChartGroupByReportColumns IsNot Nothing AndAlso arChartGroupByReportColumns.Length > 0 Then
			For Each col As CCC_Report_ColumnRow In arChartGroupByReportColumns
				' Only group-by columns whose view column is included in the chart take part. An
				' IncludeInChart of Nothing counts as False in this If.
				If ViewForReport.Columns.FindByCaption(col.Caption).IncludeInChart Then
					ListColumnNames.Add(col.ColumnExpressionText)
				End If
			Next
		End If
		arrGroupByColumnExpressionText = ListColumnNames.ToArray()

		'Make sure arrGroupByColumnExpressionText not nothing
		If arrGroupByColumnExpressionText Is Nothing Then arrGroupByColumnExpressionText = New String() {}

		Dim ListGroupByValues As New List(Of ReportColumnNameItem)

		'Variables
		Dim subReportDataset As CCCReportDataSet = Me.DrillthroughReports_SubReportsForLinkColumns(ReportColumn.Caption)
		CCCCheck.CheckCondition(subReportDataset IsNot Nothing, "Could not determine the caption of the column to link to for the drill-through report")

		For Each DataSourceColumnName In arrGroupByColumnExpressionText

			Dim strLinkedSubReportColumnCaption As String = Nothing
			Dim rowReportColumnForSubReport = subReportDataset.Columns.FindByDataSourceColumnName(DataSourceColumnName)
			If rowReportColumnForSubReport IsNot Nothing Then
				strLinkedSubReportColumnCaption = rowReportColumnForSubReport.Caption
			Else
				Dim rowDataSourceColumnForSubReport As CCC_DataSource_ColumnRow = subReportDataset.DataSourceDefinition.Columns.FindByDataSourceColumnName(DataSourceColumnName)
				If rowDataSourceColumnForSubReport IsNot Nothing Then strLinkedSubReportColumnCaption = rowDataSourceColumnForSubReport.Caption
			End If

			' One unmatched group-by column disables the whole link. The loop stops, the link
			' stays empty and an informational broken rule is added instead.
			If Len(strLinkedSubReportColumnCaption) = 0 Then
				'This implies ReportColumnNames is empty and messes up the save into dashboard. Therefore we dont allow a drill through if ReportColumnNames is empty
				HasDrillTHroughParams = False
				Exit For
			End If

			CCCCheck.CheckCondition(Len(strLinkedSubReportColumnCaption) > 0, "Could not determine the caption of the column to link to for the drill-through report")
			Dim rep As ReportColumnNameItem

			rep.SubReportColumnCaption = strLinkedSubReportColumnCaption

			' Pairs the subreport caption with the caption of the main report column that uses the
			' same data source column.
			Dim rowDataSourceColumn As CCC_DataSource_ColumnRow = Report.GetDataSourceDefinition.Columns.FindByDataSourceColumnName(DataSourceColumnName)
			Dim rowReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(rowDataSourceColumn.DataSourceColumnName)

			rep.MainReportColumnName = rowReportColumn.Caption
			ListGroupByValues.Add(rep)


		Next


		'For now, max of two name result column name pairs

		If HasDrillTHroughParams Then

			Dim I As Integer = 1

			' The link is a report expression. A string literal is opened here and closed either
			' at the end, when there are no group-by columns, or before each value expression.
			' With report Sales and captions Region and Year it reads
			' ="<prefix>ReportName=Sales&ReportColumnNames=Region%2CYear&Region=" & <value of
			' Region> & "&Year=" & <value of Year>.
			URL.Append("=""" & "http://report?")
			Dim strDrillthroughsReportsName As String = DrillThroughReportsForLinkColumns(ReportColumn.Caption)
			'URL encoding allows special characters such as &
			URL.Append("ReportName=").Append(System.Uri.EscapeDataString(strDrillthroughsReportsName))
			Dim FirstTime As Boolean = True
			For Each SubItem As ReportColumnNameItem In ListGroupByValues

				' ReportColumnNames is added only when there is at least one pair. The captions
				' are joined with an escaped comma (%2C).
				If FirstTime Then URL.Append("&ReportColumnNames=")

				If FirstTime = False Then URL.Append(System.Uri.EscapeDataString(","))
				URL.Append(System.Uri.EscapeDataString(SubItem.SubReportColumnCaption))

				FirstTime = False

			Next

			Dim intCountParameters As Integer = 0

			For Each SubItem As ReportColumnNameItem In ListGroupByValues

				If intCountParameters = 0 Then
					' The first pair continues the open literal. Later pairs reopen it with & "
					' because the previous value expression closed it.
					URL.Append("&" & System.Uri.EscapeDataString(SubItem.SubReportColumnCaption)).Append("=""")
				Else
					URL.Append(" & """ & "&" & System.Uri.EscapeDataString(SubItem.SubReportColumnCaption)).Append("=""")
				End If
				intCountParameters = intCountParameters + 1
				URL.Append(" & ")
				URL.Append(GetDrillThroughExpressionForColumnValue(SubItem)) 'For some reason it makes the & ="" bit append properly...after ending string?
				I = I + 1
			Next


			' With no group-by values, the literal opened at the start is still open, so the
			' closing quote is added here.
			If intCountParameters = 0 Then
				URL.Append("""")
			End If

		Else
			If BrokenRules IsNot Nothing Then
				BrokenRules.Add("There is at least one grouping column on the chart that cannot be linked on (e.g. it is an expression column) therefore the drill through will not work.", EnforcementLevel.WarningEnforcement)
			End If
		End If


		Return URL.ToString



	End Function



	''' <summary>
	''' Writes the parameters of a reporting services subreport that are linked to column chart conditions in the parent report
	''' </summary>
	''' <param name="writer">xml writer to write to</param>
	''' <param name="dstReport">Report to use</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteSubreportParameters_DrillthroughParameters(ByVal writer As XmlWriter, ByVal dstReport As CCCReportDataSet)
		' Parameters are numbered subreportChartParam1, 2, and so on in Report.Columns order, one
		' per group-by column, and each takes its value from the field named after the column
		' caption. No Parameters element is written when there are no group-by columns.
		Dim intsubReportChartColumnId As Integer = 1

		Dim arrReportColumns As CCC_Report_ColumnRow() = (From row As CCC_Report_ColumnRow In dstReport.Columns _
							Where row.ChartAggregationTypeID IsNot Nothing AndAlso row.ChartAggregationTypeID = AggregateFunction.GroupBy).ToArray

		If arrReportColumns IsNot Nothing AndAlso arrReportColumns.Length > 0 Then

			'Write parameters start
			writer.WriteStartElement("Parameters")

			For Each rowChartReportColumn As CCC_Report_ColumnRow In arrReportColumns
				If rowChartReportColumn.ChartAggregationTypeID IsNot Nothing AndAlso rowChartReportColumn.ChartAggregationTypeID = AggregateFunction.GroupBy Then
					'write parameter start
					writer.WriteStartElement("Parameter")
					writer.WriteAttributeString("Name", "subreportChartParam" & intsubReportChartColumnId.ToString)
					writer.WriteElementString("Value", "=Fields!" & CCCRDLLibrary.CleanColumnName(rowChartReportColumn.Caption) & ".Value")
					'write parameter end
					writer.WriteEndElement()

					intsubReportChartColumnId = intsubReportChartColumnId + 1
				End If

			Next

			'Write parameters end
			writer.WriteEndElement()

		End If


	End Sub

	''' <summary>
	''' Writes the parameters of a reporting services subreport that are linked to data sources
	''' </summary>
	''' <param name="writer">xml writer to write to</param>
	''' <param name="SubReportRow">Sub report row to link to</param>
	''' <remarks></remarks>
	Protected Overridable Sub WriteSubreportParameters_LinkDataSourceParameters(ByVal writer As XmlWriter, ByVal SubReportRow As CCC_Report_AllocatedSubReportRow)
		Dim intsubReportChartColumnId As Integer = 1
		' Uses the same numbering, one parameter per key field of the data source link. Each key
		' must map to a report column, or CheckNotNothing throws.
		Dim arrDataSourceDefColumnsLink As String() = GetKeyFieldsForDataSourceLinkID(SubReportRow, True)

		If arrDataSourceDefColumnsLink IsNot Nothing AndAlso arrDataSourceDefColumnsLink.Length > 0 Then
			'Write parameters start
			writer.WriteStartElement("Parameters")

			For Each strDataSourceColumnName As String In arrDataSourceDefColumnsLink

				'write parameter start
				writer.WriteStartElement("Parameter")

				'Write parameter attributes
				'decide which data source column key to use

				Dim rowDataSourceColumn As CCC_DataSource_ColumnRow = Report.GetDataSourceDefinition.Columns.FindByDataSourceColumnName(strDataSourceColumnName)
				Dim rowReportColumn As CCC_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(rowDataSourceColumn.DataSourceColumnName)

				CCCCheck.CheckNotNothing(rowReportColumn, "rowReportColumn")
				writer.WriteAttributeString("Name", "subreportChartParam" & intsubReportChartColumnId.ToString)
				writer.WriteElementString("Value", "=Fields!" & CCCRDLLibrary.CleanColumnName(rowReportColumn.Caption) & ".Value")

				'write parameter end
				writer.WriteEndElement()


				intsubReportChartColumnId = intsubReportChartColumnId + 1
			Next

			'Write parameters end
			writer.WriteEndElement()

		End If
	End Sub


	Public Overridable Function GetChartDataColour(ByVal ReportColumn As CCC_Report_ColumnRow, ByVal DefaultColour As System.Nullable(Of Integer), _
						ByVal IncludeConditionalFormatting As Boolean) As String

		' Conditional background colour expressions apply only when IncludeConditionalFormatting
		' is True and a format is registered under the column caption. Otherwise only
		' DefaultColour is passed on.
		Dim ColumnFormat As CCCRDLColumnFormat = Nothing
		If ColumnFormatExpressions IsNot Nothing Then
			ColumnFormatExpressions.TryGetValue(ReportColumn.Caption, ColumnFormat)
		End If

		Dim lstExpressions As List(Of CCCRDLFormatExpression) = Nothing
		If ColumnFormat IsNot Nothing AndAlso IncludeConditionalFormatting Then lstExpressions = ColumnFormat.TextBackColourExpressions

		Return CCCRDLLibrary.GetFormatExpressionForColour(DefaultColour, lstExpressions)

	End Function
	Protected Overridable Sub WriteChartCustomAttributes(ByVal ChartWriter As XmlWriter)
		'Overridable method to write custom attributes
	End Sub

	''' <summary>
	''' The expression passed in becomes the label text; here it is the percentage expression.
	''' </summary>
	Protected Overridable Sub WriteChartDataLabel(ByVal ChartWriter As XmlWriter, ByVal strChartDataValueWholeTable As String)
		ChartWriter.WriteElementString("Label", strChartDataValueWholeTable)
	End Sub


#End Region 'Methods
End Class
