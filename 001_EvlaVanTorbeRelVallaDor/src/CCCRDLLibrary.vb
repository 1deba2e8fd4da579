Imports System
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Data
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel

''' <summary>
''' This class contains various utility methods for use in RDL generation
''' </summary>
''' <remarks></remarks>
Public Class CCCRDLLibrary
    Public Const c_sngDefaultTextBoxHeight As Single = 25
    Public Const c_DefaultFontName As String = "Tahoma"
    Public Const c_DefaultColour As Integer = -16777216
    Public Class XMLBlock
        Private m_stb As New System.Text.StringBuilder
        Public ReadOnly XmlWriter As XmlWriter
        ''' <summary>
        ''' The running height is kept by callers. Nothing in this class updates it.
        ''' </summary>
        Public sngHeightSoFar As Single

        Public Sub New()
            Dim xws As New XmlWriterSettings
            ' Fragment conformance allows several top-level elements in one block, such as the
            ' report items of a section.
            xws.ConformanceLevel = ConformanceLevel.Fragment
            ' The text goes into a StringBuilder, so the Encoding setting does not affect what
            ' is produced.
            xws.Encoding = System.Text.Encoding.UTF8
            xws.Indent = True
            XmlWriter = XmlWriter.Create(m_stb, xws)
        End Sub

        Public Overrides Function ToString() As String
            ' Pending writes must be flushed before the buffer is read. The writer is not
            ' closed, so more content can still be added after ToString.
            XmlWriter.Flush()
            Return m_stb.ToString
        End Function
    End Class
    ''' <summary>
    ''' A class to contain a set of Tablix row/colum definitions. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RDLTableGroup
        Public ReadOnly intTableGroup As Integer    ' The depth of this group from the Root node (1, 2, 3...)
        Public ReadOnly GroupHeaderXMLBlock As New XMLBlock
        Public ReadOnly GroupFooterXMLBlock As New XMLBlock

        Public Sub New(ByVal TableGroup As Integer)
            intTableGroup = TableGroup
        End Sub
    End Class

    ''' <summary>
    ''' Menial task to return Standard A4 portrait with secondary units in cm
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStdA4PortraitTemplate(Optional ByVal UserProps As FENSALIXUserProps = Nothing) As Stream
        Dim rowTemplate As FENSALIX_Report_TemplateRow = FENSALIX_Report_TemplateDataTable.FindRowForTemplateName("Portrait A4 (System)", UserProps)
        ' If the system template row cannot be found, Nothing is returned rather than a
        ' stream.
        If rowTemplate Is Nothing Then
            Return Nothing
        Else
            Dim stmTemplate As New MemoryStream
            ' The writer is not disposed because disposing it would close the returned stream.
            ' After writing, the stream is positioned at its end, so readers must seek back to
            ' 0 first.
            Dim stwTemplate As New StreamWriter(stmTemplate)
            stwTemplate.Write(rowTemplate.TemplateRDL)
            stwTemplate.Flush()
            Return stmTemplate
        End If
    End Function

    ''' <summary>
    ''' Menial task to return Standard A4 landscape with secondary units in cm
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStdA4LandscapeTemplate(Optional ByVal UserProps As FENSALIXUserProps = Nothing) As Stream
        Dim rowTemplate As FENSALIX_Report_TemplateRow = FENSALIX_Report_TemplateDataTable.FindRowForTemplateName("Landscape A4 (System)", UserProps)
        If rowTemplate Is Nothing Then
            Return Nothing
        Else
            Dim stmTemplate As New MemoryStream
            Dim stwTemplate As New StreamWriter(stmTemplate)
            stwTemplate.Write(rowTemplate.TemplateRDL)
            stwTemplate.Flush()
            Return stmTemplate
        End If
    End Function

    ''' <summary>
    ''' Checks that the selected template exists and is valid. This includes not being RDL 2005 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckIfTemplateIsValid(ByVal MyReportDefinition As FENSALIXReportDataSet) As Boolean
        Dim UserProps As FENSALIXUserProps = MyReportDefinition.UserProps
        Dim rowTemplate As FENSALIX_Report_TemplateRow = FENSALIX_Report_TemplateDataTable.FindRowForTemplateName(MyReportDefinition.ReportRow.PaperReportTemplateName, UserProps)
        ' A report whose template cannot be found is treated as valid. Only a template that
        ' mentions the 2005 RDL namespace, in any case, is rejected.
        If rowTemplate Is Nothing OrElse rowTemplate.TemplateRDL Is Nothing Then
            Return True
        Else
            Return rowTemplate.TemplateRDL.IndexOf("http://schemas.microsoft.com/sqlserver/reporting/2005", StringComparison.OrdinalIgnoreCase) < 0
        End If
    End Function

    ''' <summary>
    ''' Checks that the selected template exists and is valid. This includes not being RDL 2005 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckIfTemplateIsValid(ByVal TemplateRow As FENSALIX_Report_TemplateRow) As Boolean
        ' Unlike the overload above, a missing row is invalid here. A row with no RDL text is
        ' valid.
        If TemplateRow IsNot Nothing Then
            If TemplateRow.TemplateRDL Is Nothing Then
                Return True
            Else
                Return TemplateRow.TemplateRDL.IndexOf("http://schemas.microsoft.com/sqlserver/reporting/2005", StringComparison.OrdinalIgnoreCase) < 0
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns a correctly formatted Measurement (adding cm) for use in the RDL
    ''' </summary>
    ''' <param name="MeasurementInPixels">Measurement in screen pixels to format</param>
    ''' <returns>Formatted measurement</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function FormatMeasurementForRDL(ByVal MeasurementInPixels As Single) As String
        ' Pixels are turned into cm by dividing by c_decPixelsPerCM. For example, the default
        ' text box height of 25 px becomes about 0.6458cm.
        Return (MeasurementInPixels / CCCRDLLibrary.c_decPixelsPerCM).ToString(System.Globalization.CultureInfo.InvariantCulture) & "cm"
    End Function


    Public Shared Function ParseMeasurementFromRDL(ByVal RDLMeasurement As String) As Decimal

        RDLMeasurement = Trim(RDLMeasurement)
        If Len(RDLMeasurement) = 0 Then Throw New FENSALIXBusinessException("Invalid RDL measurement - Value cannot be blank")
        Dim blnUnitStripped As Boolean = True
        Dim decMultiplier As Decimal
        If Len(RDLMeasurement) >= 2 Then
            ' The unit is the last two characters, in any case. If they are not a known unit,
            ' the whole string is read as a number in cm, as is a string of one character.
            Select Case LCase(RDLMeasurement.Substring(Len(RDLMeasurement) - 2, 2))
                Case "cm"
                    decMultiplier = 1
                Case "mm"
                    decMultiplier = 0.1
                Case "in"
                    decMultiplier = 2.54
                Case "pt"
                    ' 1pt is 2.54 / 72 cm, and 1pc is 12pt, which is 0.4233 cm.
                    decMultiplier = 0.0352777777777778D
                Case "pc"
                    decMultiplier = 0.423333333333333D
                Case Else
                    decMultiplier = 1
                    blnUnitStripped = False
            End Select
        Else
            decMultiplier = 1
            blnUnitStripped = False
        End If
        Dim strNumericValue As String
        If blnUnitStripped Then
            strNumericValue = Trim(RDLMeasurement.Substring(0, Len(RDLMeasurement) - 2))
        Else
            strNumericValue = RDLMeasurement
        End If

        Dim decResult As Decimal = 0
        ' A unit with no number, such as "cm", leaves nothing to parse and is rejected as
        ' blank.
        If Len(strNumericValue) > 0 Then
            Try
                decResult = CDec(strNumericValue) * decMultiplier
            Catch ex As Exception
                Throw New FENSALIXBusinessException("Invalid RDL measurement, " & RDLMeasurement & ". Error: " & ex.Message, ex)
            End Try
        Else
            Throw New FENSALIXBusinessException("Invalid RDL measurement - Value cannot be blank")
        End If

        ' The result is in pixels, not cm. The number is first brought to cm and then scaled
        ' by c_decPixelsPerCM. For example, "1in" gives 2.54 cm, which is 98.3234 px.
        Return decResult * CCCRDLLibrary.c_decPixelsPerCM
    End Function

    Public Shared Function FormatFontWeightForRDL(ByVal IsBold As Boolean) As String
        If IsBold Then
            Return "Bold"
        Else
            Return "Normal"
        End If
    End Function

    Public Shared Function FormatColourForRDL(ByVal Colour As Integer) As String
        Dim aryString As New StringBuilder
        ' For a colour with the top bit set, Hex of an Integer gives eight digits.
        ' c_DefaultColour, -16777216, is FF000000, which becomes "#000000" once the FF alpha
        ' is dropped.
        aryString = aryString.Append(Hex(Colour))
        ' Hex() gives output as AARRGGBB. We need RRGGBB, so remove AA part
        If aryString.Length = 8 AndAlso aryString.ToString.StartsWith("ff", StringComparison.OrdinalIgnoreCase) Then
            aryString = aryString.Remove(0, 2)
        End If
        ' Now we need to insert the # at the start
        aryString = aryString.Insert(0, "#")
        ' The remainder is to safeguard colour entry errors within templates
        If aryString.Length < 7 Then
            aryString.Insert(1, "0", 7 - aryString.Length)
        End If
        Return aryString.ToString
    End Function

    Public Shared Function FormatFontSizeForRDL(ByVal FontSize As Single) As String
        Dim aryString As New StringBuilder
        Return aryString.Append(FontSize.ToString(System.Globalization.CultureInfo.InvariantCulture)).Append("pt").ToString()
    End Function

    Public Shared Function FormatSizeToCMForRDL(ByVal Height As Single) As String
        Dim aryStrings As New StringBuilder
        Return aryStrings.Append(Height.ToString(System.Globalization.CultureInfo.InvariantCulture)).Append("cm").ToString()
    End Function

    Public Shared Function GetSizeFromCMForRDL(ByVal Size As String) As Decimal
        ' "cm" is removed wherever it appears, in any case. Text that is not numeric makes
        ' CDec throw.
        Size = Size.ToLower.Replace("cm", "")
        Return CDec(Size)
    End Function

    Public Shared Function ParseColourFromRDL(ByVal Colour As String) As String
        Return Colour.Replace("#", "")
    End Function

    Public Shared Function FormatTextDecorationForRDL(ByVal IsUnderline As Boolean) As String
        If IsUnderline Then
            Return "Underline"
        Else
            Return "None"
        End If
    End Function

    Public Shared Function FormatFontStyleForRDL(ByVal IsItalic As Boolean) As String
        If IsItalic Then
            Return "Italic"
        Else
            Return "Normal"
        End If
    End Function
    Public Shared Function FormatTextCaseForRDL(ByVal ValueExpression As String, ByVal TextCaseID As Byte) As String
        Select Case TextCaseID
            Case ENUM_TextCase.NoCaseSpecified
                Return ValueExpression
            Case ENUM_TextCase.Upper
                ' Upper and lower case are applied to the expression text as passed. Sentence
                ' case and unknown IDs return it unchanged.
                Return ValueExpression.ToUpper
            Case ENUM_TextCase.Lower
                Return ValueExpression.ToLower
            Case ENUM_TextCase.SentenceCase
                Return ValueExpression
                'Not Supported
            Case Else
                Return ValueExpression
        End Select
    End Function

    Public Shared Function FormatTextAlignForRDL(ByVal TextAlignID As Byte) As String
        Select Case TextAlignID
            Case ENUM_TextAlign.Left
                Return TextAlign.Left.ToString
            Case ENUM_TextAlign.Center
                Return TextAlign.Center.ToString
            Case ENUM_TextAlign.Right
                Return TextAlign.Right.ToString
            Case Else
                ' An unknown alignment ID falls back to Right.
                Return TextAlign.Right.ToString
        End Select
    End Function

    ''' <summary>
    ''' Determines whether the passed string is a valid font name that can be used for text in the RDL
    ''' </summary>
    ''' <returns>True, if the font name can be used; otherwise False</returns>
    ''' <remarks></remarks>
    Public Shared Function IsFontNameValid(ByVal FontName As String) As Boolean
        ' When a family is not installed, System.Drawing substitutes another one. Comparing
        ' the resulting Name against the requested one detects that substitution.
        Using objFont As New Font(FontName, 12)
            If (objFont IsNot Nothing) AndAlso String.Compare(objFont.Name, FontName, StringComparison.OrdinalIgnoreCase) = 0 Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Gets the Font to be used in the RDL
    ''' If this font has been changed from the default by setting the appropriate RDL User Defaults setting then this font name is returned.
    ''' Otherwise a default font name is returned
    ''' </summary>
    ''' <param name="IsLoadingInDashboard"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFontFamilyName(ByVal IsLoadingInDashboard As Boolean) As String
        ' The user font is used only when feature settings apply, the name is not blank and
        ' the font is installed. In every other case the result is Tahoma.
        If CCCRDLFeatures.ShouldUseRDLFeatureSettings(IsLoadingInDashboard) AndAlso FENSALIXBlankLibrary.IsBlank(CCCRDLFeatures.DefaultTextFontName) = False AndAlso CCCRDLLibrary.IsFontNameValid(CCCRDLFeatures.DefaultTextFontName) Then
            Return CCCRDLFeatures.DefaultTextFontName
        Else
            Return CCCRDLLibrary.c_DefaultFontName
        End If
    End Function


    ''' <summary>
    ''' Returns two strings in an array, the first is the chart type, second is the chart subtype, for a given chart type ID
    ''' </summary>
    ''' <param name="ChartTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetChartTypeAndSubType(ByVal ChartTypeID As Byte) As String()
        Dim strChartTypes(0 To 1) As String
        Select Case ChartTypeID
            Case TorbeRel.VallaDor.ChartType.AreaPercentStacked
                strChartTypes(0) = "Area"
                strChartTypes(1) = "PercentStacked"
            Case TorbeRel.VallaDor.ChartType.AreaPlain
                strChartTypes(0) = "Area"
                strChartTypes(1) = "Plain"
            Case TorbeRel.VallaDor.ChartType.AreaStacked
                strChartTypes(0) = "Area"
                strChartTypes(1) = "Stacked"
            Case TorbeRel.VallaDor.ChartType.BarPercentStacked
                strChartTypes(0) = "Bar"
                strChartTypes(1) = "PercentStacked"
            Case TorbeRel.VallaDor.ChartType.BarPlain
                strChartTypes(0) = "Bar"
                strChartTypes(1) = "Plain"
            Case TorbeRel.VallaDor.ChartType.BarStacked
                strChartTypes(0) = "Bar"
                strChartTypes(1) = "Stacked"
            Case TorbeRel.VallaDor.ChartType.BubblePlain
                strChartTypes(0) = "Scatter"
                strChartTypes(1) = "Bubble"
            Case TorbeRel.VallaDor.ChartType.ColumnPercentStacked
                strChartTypes(0) = "Column"
                strChartTypes(1) = "PercentStacked"
            Case TorbeRel.VallaDor.ChartType.ColumnPlain
                strChartTypes(0) = "Column"
                strChartTypes(1) = "Plain"
            Case TorbeRel.VallaDor.ChartType.ColumnStacked
                strChartTypes(0) = "Column"
                strChartTypes(1) = "Stacked"
            Case TorbeRel.VallaDor.ChartType.DoughnutPlain
                strChartTypes(0) = "Shape"
                strChartTypes(1) = "ExplodedDoughnut"
            Case TorbeRel.VallaDor.ChartType.DoughnutExploded
                strChartTypes(0) = "Shape"
                strChartTypes(1) = "Doughnut"
            Case TorbeRel.VallaDor.ChartType.LinePlain
                strChartTypes(0) = "Line"
                strChartTypes(1) = "Plain"
            Case TorbeRel.VallaDor.ChartType.LineSmooth
                strChartTypes(0) = "Line"
                strChartTypes(1) = "Smooth"
            Case TorbeRel.VallaDor.ChartType.PiePlain
                strChartTypes(0) = "Shape"
                strChartTypes(1) = "ExplodedPie"
            Case TorbeRel.VallaDor.ChartType.PieExploded
                strChartTypes(0) = "Shape"
                strChartTypes(1) = "Pie"
            Case TorbeRel.VallaDor.ChartType.ScatterPlain
                strChartTypes(0) = "Scatter"
                strChartTypes(1) = "Plain"
            Case TorbeRel.VallaDor.ChartType.Number
                strChartTypes(0) = "Number"
                strChartTypes(1) = "Number"
        End Select
        Return strChartTypes
    End Function
    ''' <summary>
    ''' Gets the ChartColumnGaugeType (which can be Nothing) for a particular ReportColumn.
    ''' </summary>
    ''' <param name="ReportRow">The Report Row. The ReportRow.ChartTypeID must be "Gauge".</param>
    ''' <param name="ReportColumn">The Report Column</param>
    ''' <returns>A Nullable ChartColumnGaugeType: either Nothing (if not gauge) or a ChartColumnGaugeType.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetChartColumnGaugeType(ByVal ReportRow As FENSALIX_ReportRow, ByVal ReportColumn As FENSALIX_Report_ColumnRow) As ChartColumnGaugeType?

        ' A gauge type is returned only when the report's chart type is Gauge and a column is
        ' given. Otherwise the result is Nothing.
        If ReportRow IsNot Nothing AndAlso ReportRow.ChartTypeID.HasValue AndAlso ReportRow.ChartTypeID.Value = ChartType.Gauge _
                AndAlso ReportColumn IsNot Nothing Then

            ' By default, the GaugeType is "Linear"
            If ReportColumn.ChartColumnGaugeTypeID.HasValue = False Then Return ChartColumnGaugeType.Linear

            ' The stored ID is returned as a ChartColumnGaugeType, and no check is made that
            ' it names a defined member.
            Return ReportColumn.ChartColumnGaugeTypeID.Value

        End If

        Return Nothing
    End Function

    Public Shared Function IsGauge(ChartType As ChartType?) As Boolean
        Return (ChartType.HasValue AndAlso ChartType.Value = TorbeRel.VallaDor.ChartType.Gauge)
    End Function

    Public Shared Function IsNumberChartType(ChartType As ChartType?) As Boolean
        Return (ChartType.HasValue AndAlso ChartType.Value = TorbeRel.VallaDor.ChartType.Number)
    End Function


    ''' <summary>
    ''' Returns true if the SelectedChartColumnGaugeID is on.
    ''' </summary>
    ''' <param name="ReportRow"></param>
    ''' <param name="ReportColumn">The ReportColumn to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsLinearGauge(ByVal ReportRow As FENSALIX_ReportRow, ByVal ReportColumn As FENSALIX_Report_ColumnRow) As Boolean
        Dim gaugeType As ChartColumnGaugeType? = GetChartColumnGaugeType(ReportRow, ReportColumn)
        Return gaugeType.HasValue AndAlso gaugeType.Value = ChartColumnGaugeType.Linear
    End Function

    ''' <summary>
    ''' Returns true if the SelectedChartColumnGaugeID is Radial
    ''' </summary>
    ''' <param name="ReportRow"></param>
    ''' <param name="ReportColumn">The ReportColumn to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsRadialGauge(ByVal ReportRow As FENSALIX_ReportRow, ByVal ReportColumn As FENSALIX_Report_ColumnRow) As Boolean
        Dim gaugeType As ChartColumnGaugeType? = GetChartColumnGaugeType(ReportRow, ReportColumn)
        Return gaugeType.HasValue AndAlso gaugeType.Value = ChartColumnGaugeType.Radial
    End Function

    Public Shared Function IsIndicatorGauge(ByVal ReportRow As FENSALIX_ReportRow, ByVal ReportColumn As FENSALIX_Report_ColumnRow) As Boolean
        Dim gaugeType As ChartColumnGaugeType? = GetChartColumnGaugeType(ReportRow, ReportColumn)
        Return gaugeType.HasValue AndAlso gaugeType.Value = ChartColumnGaugeType.Indicator
    End Function

    Public Shared Function IsChart(ChartType As ChartType?) As Boolean
        ' Every chart type that has a value and is not Gauge counts as a chart, Number
        ' included.
        Return (ChartType.HasValue AndAlso Not IsGauge(ChartType)) ' IsGauge includes a check that ChartType.HasValue.
    End Function

    ''' <summary>
    ''' Returns true if the chart type is based on a scale
    ''' </summary>
    ''' <param name="ChType">ChartType property from the Report object</param>
    ''' <returns>True, if the chart type has a scale; False otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function HasScale(ByVal ChType As ChartType?) As Boolean
        If ChType.HasValue Then
            Select Case ChType.Value
                Case ChartType.DoughnutPlain, ChartType.DoughnutExploded, ChartType.PiePlain, ChartType.PieExploded
                    Return False
                Case Else
                    ' Only pie and doughnut types have no scale. Every other set type, Number
                    ' included, returns True, and no value returns False.
                    Return True
            End Select
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes a major warning in your Report if nothing is visible
    ''' </summary>
    ''' <param name="block"></param>
    ''' <param name="ReportWidth"></param>
    ''' <param name="ValidationMessage"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteInvalidRDLDataRegionMessage(ByVal block As XMLBlock, ByVal ReportWidth As Single, ByVal SectionName As String, ByVal ValidationMessage As String)
        Dim xw As XmlWriter = block.XmlWriter

        xw.WriteStartElement("Textbox")
        ' The section name keeps the textbox name distinct. RDL report item names must be
        ' unique, so each section should call this only once.
        xw.WriteAttributeString("Name", Nothing, "txtInvalidDataRegion" & SectionName) ' So someone can see where it came from.
        xw.WriteElementString("CanGrow", "true")
        xw.WriteStartElement("Paragraphs")
        xw.WriteStartElement("Paragraph")
        xw.WriteStartElement("TextRuns")
        xw.WriteStartElement("TextRun")
        xw.WriteElementString("Value", ValidationMessage)
        xw.WriteStartElement("Style")
        xw.WriteElementString("TextAlign", "Center")
        xw.WriteElementString("FontWeight", "Bold")
        xw.WriteElementString("TextDecoration", "Underline")
        xw.WriteEndElement()  ' End Style
        xw.WriteEndElement()  ' End Textrun
        xw.WriteEndElement()  ' End TextRuns
        xw.WriteStartElement("Style")
        xw.WriteElementString("TextAlign", "Center")
        xw.WriteEndElement()  ' End Style
        xw.WriteEndElement()  ' End Paragraph
        xw.WriteEndElement()  ' End paragraphs
        xw.WriteElementString("Height", FormatMeasurementForRDL(c_sngDefaultTextBoxHeight))
        xw.WriteElementString("Left", FormatMeasurementForRDL(0))
        ' The textbox is placed at the block's current height, but sngHeightSoFar is not
        ' advanced here.
        xw.WriteElementString("Top", FormatMeasurementForRDL(block.sngHeightSoFar))
        xw.WriteElementString("Width", FormatMeasurementForRDL(ReportWidth))
        xw.WriteEndElement()  ' End Textbox
    End Sub

    ''' <summary>
    ''' Returns the correct dataset name to use based on GenerateChartSQL setting
    ''' </summary>
    ''' <param name="GenerateChartSQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataSetName(ByVal GenerateChartSQL As Boolean) As String
        ' The chart dataset name is used only when chart SQL is generated.
        If GenerateChartSQL = True Then
            Return "DataSetChart"
        Else
            Return "DataSet1"
        End If
    End Function

    ''' <summary>
    ''' Returns an RDL expression from a fixed format setting and a set of format conditions
    ''' </summary>
    ''' <param name="FixedFormat">The fixed format setting.</param>
    ''' <param name="FormatConditions">A list of format conditions in the format CCCRDLFormatExpressions (a structure containing an RDL condition and result format expression)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFormatExpression(ByVal FixedFormat As String, ByVal FormatConditions As List(Of CCCRDLFormatExpression)) As String
        ' With no conditions, the fixed format comes back as a plain value without a leading
        ' "=". With conditions, the result is always an expression.
        If FormatConditions Is Nothing OrElse FormatConditions.Count = 0 Then
            Return FixedFormat
        End If
        Dim strResult As String
        If Len(FixedFormat) > 0 Then
            ' The fixed format and each condition's format are placed inside quotes as they
            ' stand, so they are read as string literals.
            strResult = """" & FixedFormat & """"
        Else
            ' When there is no fixed format, the final else branch is Nothing, so no format
            ' applies when no condition matches.
            strResult = "Nothing"
        End If
        ' Loop through conditions
        For Each formatCondition As CCCRDLFormatExpression In FormatConditions
            ' Each condition wraps the result built so far, so the last condition in the list
            ' is tested first. Fixed "N2" with conditions A→"C0" and B→"P1" gives
            ' =IIf(B,"P1",IIf(A,"C0","N2")).
            strResult = String.Format("IIf({0},""{1}"",{2})", formatCondition.Condition, formatCondition.FormatExpression, strResult)
        Next
        Return "=" & strResult
    End Function
    Public Shared Function GetFormatExpressionForColour(FixedFormatColour As Integer?, FormatConditions As List(Of CCCRDLFormatExpression)) As String
        Dim formatColorText As String = ""
        ' With no fixed colour and no conditions, an empty string is returned.
        If FixedFormatColour.HasValue Then
            formatColorText = FormatColourForRDL(FixedFormatColour.Value)
        End If
        Return GetFormatExpression(formatColorText, FormatConditions)
    End Function

    ''' <summary>
    ''' Writes the padding tags
    ''' </summary>
    ''' <param name="xmlWriter"></param>
    ''' <param name="PaddingValue"></param>
    ''' <remarks></remarks>
    Public Shared Sub WritePaddingSection(ByVal xmlWriter As XmlWriter, ByVal PaddingValue As Integer)
        ' The padding values are written in points, through the font size formatter.
        xmlWriter.WriteElementString("PaddingLeft", FormatFontSizeForRDL(PaddingValue))
        xmlWriter.WriteElementString("PaddingRight", FormatFontSizeForRDL(PaddingValue))
        xmlWriter.WriteElementString("PaddingTop", FormatFontSizeForRDL(PaddingValue))
        xmlWriter.WriteElementString("PaddingBottom", FormatFontSizeForRDL(PaddingValue))
    End Sub

    ''' <summary>
    ''' Writes Padding tags. This one we will use to add a 1.27 cm indent to each page.
    ''' </summary>
    ''' <param name="xmlWriter"></param>
    ''' <param name="PaddingLeft">Size of the left padding</param>
    ''' <param name="RightIndentSize">Size of the right indent for the textboxes (as we set it to 100% of the report page in the header property)</param>
    ''' <param name="PaddingValue">Size of the top, bottom and remaining left padding</param>
    ''' <remarks></remarks>
    Public Shared Sub WritePaddingSection(ByVal xmlWriter As XmlWriter, ByVal PaddingLeft As Decimal, ByVal RightIndentSize As Single, ByVal PaddingValue As Integer)
        With xmlWriter
            ' A positive left padding is written in cm. Otherwise PaddingValue is used in
            ' points, and the right indent is always in points.
            If PaddingLeft > 0 Then
                .WriteElementString("PaddingLeft", FormatSizeToCMForRDL(PaddingLeft))
            Else
                .WriteElementString("PaddingLeft", FormatFontSizeForRDL(PaddingValue))
            End If
            .WriteElementString("PaddingRight", FormatFontSizeForRDL(RightIndentSize))
            .WriteElementString("PaddingTop", FormatFontSizeForRDL(PaddingValue))
            .WriteElementString("PaddingBottom", FormatFontSizeForRDL(PaddingValue))
        End With
    End Sub

    Public Shared Function CleanDataFieldColumnName(ByVal ColumnName As String) As String
        ' Only CR+LF pairs are removed. A lone CR or LF stays in the name.
        Return ColumnName.Replace(vbCrLf, String.Empty)
    End Function

    Public Shared Function DoesNameOnlyContainInvalidChars(ByVal ColumnName As String) As Boolean
        ' A blank name is never reported as containing only invalid characters.
        Return (FENSALIXBlankLibrary.IsBlank(ColumnName) = False AndAlso CCCRDLRegExLibrary.NameOnlyContainsInvalidCharactersRegEx.IsMatch(ColumnName))
    End Function

    Public Shared Function CleanColumnName(ByVal ColumnName As String) As String
        'Replace spaces with underscores to preserve uniqueness
        ColumnName = ColumnName.Replace(" ", "_")
        'Remove % symbol for percentage fields
        ColumnName = ColumnName.Replace("%", "_")

        ' Remove all invalid characters. There is a KB for this. (Search on charting + control + collection has been modified, find + RDL.)
        ' (There may well be a better way of doing this ahead of time, but the problems.KB advises us of what we can and can't have.)
        ' Error generated is:
        ' PageCreationFailed: An error occurred creating the page.
        ' The element 'Series' defines the Name attribute more than once.

        ' Replace 'illegal' characters with nothing
        Dim tmp As String = CCCRDLRegExLibrary.ColumnNameValidChar2RegEx.Replace(ColumnName, "")
        ' The two patterns are applied in this order, ValidChar2 first and then ValidChar1.
        Return CCCRDLRegExLibrary.ColumnNameValidChar1RegEx.Replace(tmp, "")
    End Function

    ''' <summary>
    ''' Formats the field name as an RDL value expression
    '''   format: FieldName -> =Fields!FieldName.Value
    ''' </summary>
    ''' <param name="FieldName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatFieldValueString(ByVal FieldName As String) As String
        ' The name is inserted exactly as given and is not cleaned.
        Return String.Format("=Fields!{0}.Value", FieldName)
    End Function

    ''' <summary>
    ''' Used when entering data in the AggregateField
    ''' </summary>
    ''' <param name="FieldName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatFieldAggregateValueString(ByVal AggFunction As String, ByVal FieldName As String) As String
        Return String.Format("={0}(Fields!{1}.Value)", AggFunction, FieldName)
    End Function


    ''' <summary>
    ''' This function takes the full function definition, eg. Sum(Cost / Qty) as an input string, and returns the formatted expression
    ''' </summary>
    ''' <param name="FunctionText"></param>
    ''' <param name="Report"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceFieldNames(ByVal FunctionText As String, ByVal Report As FENSALIXReportDataSet) As String
        Dim DictDSFfields As New List(Of String)

        Dim m1 As Match
        Dim strResult As New StringBuilder
        Dim intPrevPosition As Integer = 0

        ' The second pattern is tried only when the first finds no match at all. The two are
        ' never combined.
        Dim collMatches As MatchCollection = CCCSQLRegExLibrary.ColumnRegEx.Matches(FunctionText)
        If collMatches.Count = 0 Then
            collMatches = CCCSQLRegExLibrary.ColumnNamesFromExpressionRegEx.Matches(FunctionText)
        End If

        For Each m1 In collMatches
            ' Add the text between the end of the last match and start of this match
            strResult.Append(FunctionText.Substring(intPrevPosition, m1.Index - intPrevPosition))

            Dim strColumnName = m1.Value
            strColumnName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strColumnName, "[", "]")

            ' Remove the __Denominator and __Numerator suffixes to find the base column
            Dim strColumnNamePurified = strColumnName
            ' The suffixes are removed only to look up the base column by caption. Names that
            ' contain "__" keep their original form, suffix included. Other names take the
            ' column's caption.
            strColumnNamePurified = strColumnNamePurified.Replace("__Denominator", "").Replace("__Numerator", "")

            Dim m1Col = Report.Columns.FindByCaption(strColumnNamePurified)

            If m1Col IsNot Nothing Then

                strColumnName = If(strColumnName.Contains("__"), strColumnName, m1Col.Caption)
                strColumnName = ReplaceFieldName(strColumnName)
                strResult.Append(strColumnName)

            Else
                ' A name with no matching column is appended as returned by
                ' EnsureStringIsNotEnclosed, not as it was matched.
                strResult.Append(strColumnName)
            End If
            ' Memorise the end of the last match
            intPrevPosition = m1.Index + m1.Length
        Next
        strResult.Append(FunctionText.Substring(intPrevPosition))
        Return strResult.ToString
    End Function

    ''' <summary>
    ''' Takes the supplied column name and formats it for use in the RDL.
    ''' </summary>
    ''' <param name="PotentialFieldName">The field name to be tested against having [ ] around it.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Once trimmed of spaces and of any enclosing [ ], the name is reformatted with Microsoft RDL standard for value.
    ''' Aggregate function names (such as max, min) are returned unaltered.
    ''' </remarks>
    Public Shared Function ReplaceFieldName(ByVal PotentialFieldName As String) As String
        ' Remove whitespace
        PotentialFieldName = PotentialFieldName.Trim
        PotentialFieldName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(PotentialFieldName, "[", "]")

        'Do not add the prefix for the below words
        Select Case PotentialFieldName.ToLower()
            Case "max", "min", "sum", "count", "stddev", "avg"
                Return PotentialFieldName
            Case Else
                ' For example, "[Cost]" becomes Fields!Cost.Value once it is trimmed,
                ' unenclosed and cleaned.
                Return "Fields" & "!" & CleanColumnName(PotentialFieldName) & ".Value"
        End Select
    End Function

    Public Shared Function ConvertExpressionToDataType(ByVal Expression As String, ByVal DataType As System.Type) As String
        ' All integer types map to CLng, and Single and Double map to CDbl. Any other type,
        ' such as String, returns the expression unchanged. The expression is wrapped as
        ' given, so it should not carry a leading "=".
        If DataType Is GetType(DateTime) Then Return "CDate(" & Expression & ")"
        If DataType Is GetType(Integer) OrElse _
            DataType Is GetType(Int16) OrElse _
            DataType Is GetType(Byte) OrElse _
            DataType Is GetType(Int64) Then Return "CLng(" & Expression & ")"
        If DataType Is GetType(Decimal) Then Return "CDec(" & Expression & ")"
        If DataType Is GetType(Single) OrElse DataType Is GetType(Double) Then Return "CDbl(" & Expression & ")"
        If DataType Is GetType(Boolean) Then Return "CBool(" & Expression & ")"

        Return Expression
    End Function

    Public Shared Function GetValidColumnNameForChartOnlyOrDashboardReport(ByVal rowReportColumn As FENSALIX_Report_ColumnRow) As String
        'Description: Checking if the Column name contains only invalid char

        'If Column Caption is not blank and contains only invalid chars then don't use Column Chart name
        'If the column chart name is blank or contains at least one valid char then use column chart name
        'As we'll be removing invalid chars in RDL for Dataset field name in later code
        Dim value As String = rowReportColumn.Caption
        ' A chart caption made only of invalid characters would clean down to nothing, so the
        ' caption is used in its place. A blank chart caption also falls back to the caption.
        If DoesNameOnlyContainInvalidChars(rowReportColumn.ChartCaption) = False Then
            value = FENSALIXBlankLibrary.NoBlank(rowReportColumn.ChartCaption, rowReportColumn.Caption) 'No need to trim as column chart name is not adjustable anymore, else it'll not be possible to use same column twice in chart
        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns the number of headings that are visible in the report view, that would be used to create the report
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <param name="ReportView"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetReportHeadingCount(ByVal Report As FENSALIXReportDataSet, ByVal ReportView As FENSALIXDataViewDataSet) As Integer
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        FENSALIXCheck.CheckNotNothing(ReportView, "ReportView")

        ' PaperHasHeading must hold a value here. Reading .Value on an empty Nullable throws.
        If Report.ReportRow.PaperHasHeading.Value Then
            Dim intReportHeadings As Integer = 0
            Dim intLastHeadingLevel As Integer = 0

            'Within the view, columns are automatically hidden or displayed 
            'based on values selected in report column heading level. However 
            'heading used for final display is based on View Column that may not 
            'be visible.
            'Solution: include only those report columns with visible view columns.
            For Each rowReportCol As FENSALIX_Report_ColumnRow In From r As FENSALIX_Report_ColumnRow In Report.Columns Where r.ReportHeadingLevel.HasValue Order By r.ReportHeadingLevel.GetValueOrDefault
                ' Levels come in ascending order, and each level is counted only once, for the
                ' first column at that level with a visible view column. Levels 1 (hidden), 1
                ' (visible), 2 (visible), 2 give a count of 2. Level 0 is never counted.
                If rowReportCol.ReportHeadingLevel.GetValueOrDefault > intLastHeadingLevel Then
                    Dim rowView As FENSALIX_DataView_ColumnRow = ReportView.Columns.FindByCaption(rowReportCol.Caption)
                    If rowView IsNot Nothing AndAlso rowView.IsVisible.GetValueOrDefault = True Then
                        intLastHeadingLevel = rowReportCol.ReportHeadingLevel.GetValueOrDefault
                        intReportHeadings += 1
                    End If
                End If
            Next

            Return intReportHeadings
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' RDL generation requires that Total/Subtotals include the heading columns explicitly visible in the Report View Heading (used to build reports). Table aggregation uses all results for calculation purposes. Therefore to have correct subtotals & totals, must ensure that settign columnar cells are not completely hidden from renedring. This method adjusts the supplied View to ensure that the columnar sums are always visible to all parts of a collapsible heading report
    ''' </summary>
    ''' <param name="View"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ModifyReportDataViewSoAllHeadingTotalsAreVisible(ByVal Report As FENSALIXReportDataSet, ByVal View As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        FENSALIXCheck.CheckNotNothing(View, "View")

        ' The work is done on a copy, so the caller's view is never altered. The copy is what
        ' gets measured and widened, and it is what the function returns.
        Dim ModifiedView As FENSALIXDataViewDataSet = View.Copy
        Dim UsedWidth As Nullable(Of Single) = Nothing
        Dim intReportHeadingLevels As Integer = GetReportHeadingCount(Report, ModifiedView)

        If intReportHeadingLevels > 0 Then

            ' Find the widest heading level. Each heading level below the first is indented by 30 px,
            ' plus the paper indent.
            For HeadingLevelIterator = 1 To intReportHeadingLevels
                Dim objReportColumns() As FENSALIX_Report_ColumnRow = Report.Columns.SelectVisibleOrdered(ModifiedView, HeadingLevelIterator, intReportHeadingLevels).ToArray

                Dim SetWidth As Single = 0

                For Each rowReportVisibleColumn As FENSALIX_Report_ColumnRow In objReportColumns
                    Dim rowDataViewColumn = ModifiedView.Columns.FindByCaption(rowReportVisibleColumn.Caption)
                    If rowDataViewColumn IsNot Nothing Then
                        ' The indent for the level, (level - 1) * 30 plus PaperIndent * 30, is
                        ' added once for each column in the level. For example, at level 2
                        ' with PaperIndent 1 and two columns, 120 is added on top of the two
                        ' columns' widths.
                        SetWidth = SetWidth + CCCRDLCTablix.GetColumnWidth(True, rowReportVisibleColumn, rowDataViewColumn, True) +
                                    CCCRDLCTablix.GetColumnWidth(True, rowReportVisibleColumn, rowDataViewColumn, False) +
                                    (HeadingLevelIterator - 1) * 30 + CInt(Report.ReportRow.PaperIndent * 30)
                    End If
                Next
                ' This runs at least once whenever there is a heading level, so UsedWidth
                ' always has a value before it is read below.
                If UsedWidth Is Nothing OrElse SetWidth > UsedWidth Then
                    UsedWidth = SetWidth
                End If
            Next
            Dim UsedWidthFromVisibleHeadingLevelColumns As Single? = 0
            Dim AlteredDataViewColumn As FENSALIX_DataView_ColumnRow = Nothing
            Dim LastDataViewColumn As FENSALIX_DataView_ColumnRow = Nothing

            ' Find the first summary (total) column and sum the widths of the visible columns before it
            For Each rowReportCol As FENSALIX_Report_ColumnRow In Report.Columns.SelectVisibleOrdered
                ' Columns with a non-zero heading level are not part of the body row, so they
                ' are left out of the width being compared.
                If rowReportCol.ReportHeadingLevel.HasValue AndAlso rowReportCol.ReportHeadingLevel.Value <> 0 Then Continue For ' Skip heading columns.
                ' The first column with a total aggregation ends the scan. Only the visible
                ' columns before it count towards the width that the heading must fit.
                If rowReportCol.ColumnTotalAggregationTypeID.HasValue AndAlso rowReportCol.ColumnTotalAggregationTypeID.Value > 0 Then ' An aggregation column type is not 0
                    AlteredDataViewColumn = ModifiedView.Columns.FindByCaption(rowReportCol.Caption)
                    Exit For
                End If
                Dim rowDVCol = ModifiedView.Columns.FindByCaption(rowReportCol.Caption)
                If rowDVCol IsNot Nothing AndAlso rowDVCol.IsVisible = True Then
                    LastDataViewColumn = ModifiedView.Columns.FindByCaption(rowReportCol.Caption)
                    UsedWidthFromVisibleHeadingLevelColumns += LastDataViewColumn.ColumnWidth
                End If
            Next

            ' If no aggregated column exists, or its caption is not in the view, the view is
            ' returned with its widths unchanged.
            If AlteredDataViewColumn IsNot Nothing Then

                ' If no visible column precedes the total column, the total column is the one that is widened
                If LastDataViewColumn Is Nothing Then
                    LastDataViewColumn = AlteredDataViewColumn
                    UsedWidthFromVisibleHeadingLevelColumns += AlteredDataViewColumn.ColumnWidth
                End If

                If LastDataViewColumn IsNot Nothing AndAlso UsedWidthFromVisibleHeadingLevelColumns < UsedWidth.Value Then

                    ' Increase the width of the column to make the widths match.
                    Dim DoesExtendWidthBy As Integer = CInt(UsedWidth.Value - UsedWidthFromVisibleHeadingLevelColumns)

                    With LastDataViewColumn
                        .ColumnWidth = .ColumnWidth + DoesExtendWidthBy
                    End With

                End If

            End If

        End If

        Return ModifiedView
    End Function
    ''' <summary>
    ''' returns true if report is casewarepaper and collabsable headings is used by default
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <param name="UseCollapsibleHeadingsOverride">This is to override whether the report uses collapsable headings or not (used on the OutputPane)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings(ByVal Report As FENSALIXReportDataSet, ByVal UseCollapsibleHeadingsOverride As Boolean?) As Boolean
        FENSALIXCheck.CheckNotNothing(Report, "Report")

        ' Reports that are not paper, or paper reports without headings, never use collapsible
        ' headings.
        If Report.ReportRow.IsPaper.GetValueOrDefault AndAlso Report.ReportRow.PaperHasHeading.GetValueOrDefault Then
            ' When an override is given, it decides the result, even when it is False. The
            ' report's own default applies only when no override is passed.
            Return (UseCollapsibleHeadingsOverride.HasValue AndAlso UseCollapsibleHeadingsOverride.Value) OrElse (UseCollapsibleHeadingsOverride.HasValue = False AndAlso Report.ReportRow.UseCollapsibleHeadingsByDefault.GetValueOrDefault)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Writes the XML definition for an IndicatorIcon in the supplied XMLWriter, for a particular Report Column
    ''' </summary>
    ''' <param name="xmlWriter"></param>
    ''' <param name="ValueExpression">The RDL value expression for the gauge (e.g. = Fields!xxx.Values)</param>
    ''' <param name="IndicatorRows">The Indicator Icon rows to use to control binary setting values, colours, font sizes etc</param>
    ''' <param name="ParentGaugeName">This is the name of the gauge to which the indicatoricon belongs</param>
    ''' <param name="GaugeName">This is the name of the GaugeCell that contains the Indicator icon. It is also used to build the GaugeState object names</param>
    ''' <param name="Top">The Top of the indicator icon relative to the parent gauge (or outer gauge cell)</param>
    ''' <param name="Left">The left of the indicator icon relative to the parent gauge (or outer gauge cell)</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteIndicatorIcon(ByVal xmlWriter As XmlWriter, ByVal ValueExpression As String, ByVal IndicatorRows As FENSALIX_Report_Column_IndicatorIconRow(), ByVal ParentGaugeName As String, ByVal GaugeName As String, ByVal Top As Integer, ByVal Left As Integer)

        With xmlWriter
            .WriteStartElement("StateIndicator")
            .WriteAttributeString("Name", GaugeName)
            .WriteStartElement("GaugeInputValue")
            .WriteElementString("Value", ValueExpression)
            .WriteElementString("Multiplier", "1")
            .WriteElementString("DataElementOutput", "NoOutput")
            .WriteEndElement() ' GaugeInputValue
            .WriteElementString("TransformationType", "None")
            .WriteElementString("TransformationScope", String.Empty)
            .WriteElementString("IndicatorStyle", "None")
            .WriteStartElement("IndicatorImage")
            .WriteElementString("Source", "External")
            .WriteElementString("Value", String.Empty)
            .WriteEndElement() ' Indicator Image
            .WriteElementString("ScaleFactor", "1")
            ' The states are written at this point in the element sequence, after ScaleFactor
            ' and before Angle.
            WriteIndicatorStates(xmlWriter, IndicatorRows)
            .WriteElementString("Angle", "0")
            .WriteElementString("StateDataElementName", String.Empty)
            .WriteStartElement("Style")
            .WriteElementString("ShadowOffset", "2pt")
            .WriteEndElement() ' EndStyle
            ' Position, size and ParentItem are written only for an icon inside a parent
            ' gauge. Top and Left are written as bare numbers with no unit.
            If Len(ParentGaugeName) > 0 Then
                .WriteElementString("Top", CStr(Top))
                .WriteElementString("Left", CStr(Left))
                .WriteElementString("Height", "25")
                .WriteElementString("Width", "25")
                .WriteElementString("ParentItem", ParentGaugeName)
            End If
            .WriteEndElement() 'StateIndicator
        End With
    End Sub

    ''' <summary>
    ''' Writes the indicator icon bands for each of the Report column and configuration IndicatorIcons
    ''' </summary>
    ''' <param name="xmlWriter"></param>
    ''' <remarks></remarks>
    Private Shared Sub WriteIndicatorStates(ByVal xmlWriter As XmlWriter, ByVal IndicatorRows As FENSALIX_Report_Column_IndicatorIconRow())
        With xmlWriter
            .WriteStartElement("IndicatorStates")
            For Each rowIndicator As FENSALIX_Report_Column_IndicatorIconRow In IndicatorRows
                Dim strIndicatorStyleName As String = rowIndicator.RDLIndicatorStyleName
                ' A row with no style name is checked here, before its IndicatorState element
                ' is opened.
                FENSALIXCheck.CheckCondition(Len(strIndicatorStyleName) > 0, "The Report Indicator Icon with ID '{0}' was not found", rowIndicator.ReportIndicatorIconID.GetValueOrDefault)
                .WriteStartElement("IndicatorState")
                ' Every state gets a GUID-based name, so names stay distinct across icons and
                ' across repeated calls.
                .WriteAttributeString("Name", "IndicatorIcon_" & Guid.NewGuid.ToString.Replace("-", ""))
                .WriteStartElement("StartValue")
                ' MinValue, MaxValue and Colour must all be set. Reading .Value on an empty
                ' Nullable throws.
                .WriteElementString("Value", CStr(rowIndicator.MinValue.Value))
                .WriteElementString("Multiplier", "1")
                .WriteEndElement() ' StartValue
                .WriteStartElement("EndValue")
                .WriteElementString("Value", CStr(rowIndicator.MaxValue.Value))
                .WriteElementString("Multiplier", "1")
                .WriteEndElement() ' EndValue
                .WriteElementString("Color", FormatColourForRDL(rowIndicator.Colour.Value))
                .WriteElementString("ScaleFactor", "1")
                .WriteElementString("IndicatorStyle", strIndicatorStyleName)
                .WriteStartElement("IndicatorImage")
                .WriteElementString("Source", "External")
                .WriteElementString("Value", String.Empty)
                .WriteEndElement() ' Indicator Image
                .WriteEndElement() ' Indicatorstate
            Next
            .WriteEndElement() ' indicatorstates
        End With
    End Sub


    ''' <summary>
    ''' All pixel and cm conversions in this class rely on this one factor, 38.71 pixels to 1
    ''' cm.
    ''' </summary>
    Public Const c_decPixelsPerCM As Decimal = 38.71D
    Public Const c_DefaultFontSize As Decimal = 8.25D
    Public Const c_DefaultHeight As Decimal = 0.090573658D
End Class
