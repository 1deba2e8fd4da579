Imports System.Drawing
Imports System.Xml

''' <summary>
''' Writes the GaugePanel report item for a report row: a container per gauge type, with scales,
''' pointers, coloured ranges, frames, state indicator icons and labels. Names written here are
''' also used as ParentItem references, so each name pattern must be built identically wherever
''' it appears.
''' </summary>
Public Class CCCRDLCGauge
    Inherits CCCbaseRDL

#Region "Constructor"

    ''' <summary>
    ''' create a new CCCRDLCGauge
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Switches the height and width to the dashboard formulas. Through
    ''' ShouldUseRDLFeatureSettings it also decides whether feature defaults for fonts and
    ''' background colour apply.
    ''' </summary>
    Public Property LoadInDashboard As Boolean = False
    ''' <summary>
    ''' It represents the percentage size of the gauge width value on the 
    ''' spreadsheet to the hight value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DashboardScalarWidth As Decimal = 1

    ''' <summary>
    ''' If set this value is used to override the scale range maximum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent.
    ''' If not set the default scale range maximum value shown in the Avantage database is
    ''' used for each scale class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ScaleRangeMaximumValueOverride As Decimal?
    ''' <summary>
    ''' If set this value is used to override the scale range minimum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent.
    ''' If not set the default scale range minimum value shown in the Avantage database is
    ''' used for each scale class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ScaleRangeMinimumValueOverride As Decimal?
    ''' <summary>
    ''' The default of 9 gives a dashboard gauge height of about 348.52.
    ''' </summary>
    Private m_decTargetDashboardHeight As Decimal = 9

    Public Property TargetDashboardHeight As Decimal
        Get
            Return m_decTargetDashboardHeight
        End Get
        Set(value As Decimal)
            ' Heights outside 1 to 100 are rejected when set, so (height - 0.33) in the
            ' dashboard formulas is always positive.
            FENSALIXCheck.CheckCondition(value >= 1 AndAlso value <= 100, "TargetDashboardHeight must be from 1-100 (inclusive)")
            m_decTargetDashboardHeight = value
        End Set
    End Property
#End Region

#Region "Gauge Type"

    ''' <summary>
    ''' Throws through the check when the gauge type cannot be determined, so callers always get
    ''' a value. Indicator is one of the possible results.
    ''' </summary>
    Private Function GetChartColumnGaugeType(ByVal MainGaugeColumn As FENSALIXGaugeColumn) As ChartColumnGaugeType
        FENSALIXCheck.CheckNotNothing(MainGaugeColumn, "MainGaugeColumn")
        Dim ChartColumnGaugeType = CCCRDLLibrary.GetChartColumnGaugeType(Me.ReportRow, MainGaugeColumn.ReportColumn)

        FENSALIXCheck.CheckCondition(ChartColumnGaugeType IsNot Nothing, "Could not determine Chart Column Gauge Type")

        Return ChartColumnGaugeType.Value
    End Function

    ''' <summary>
    ''' Only Radial and Linear map to a name. Any other type returns Nothing, which
    ''' String.Format, interpolation and concatenation render as an empty string in the names
    ''' built from it.
    ''' </summary>
    Default Public ReadOnly Property GaugeType(ChartColumnGaugeType As ChartColumnGaugeType) As String
        Get
            Select Case ChartColumnGaugeType
                Case ChartColumnGaugeType.Radial
                    Return "Radial"
                Case ChartColumnGaugeType.Linear
                    Return "Linear"
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    Default Public ReadOnly Property GaugeType(ByVal MainGaugeColumn As FENSALIXGaugeColumn) As String
        Get
            Return GaugeType(GetChartColumnGaugeType(MainGaugeColumn))
        End Get
    End Property

#End Region

#Region "Gauge Data Region"

    ''' <summary>
    ''' When the view has no statistical column, a message region is written instead of a gauge.
    ''' sngHeightSoFar is still set, so content after this block is positioned below the
    ''' message.
    ''' </summary>
    Public Overridable Sub WriteGaugeDataRegion(ByVal xmlblock As CCCRDLLibrary.XMLBlock, ByVal ReportWidth As Single)

        If ViewForReport.GetNumberOfChartStatColumnsToInclude > 0 Then

            WriteGauge(xmlblock, ReportWidth)

        Else
            CCCRDLLibrary.WriteInvalidRDLDataRegionMessage(xmlblock, ReportWidth, "Chart", "No Chart Available - At least one Statistical Column must be selected")

            Dim HeightSoFar As Single
            If LoadInDashboard Then
                ' Same formula as GaugeHeight in WriteGauge but without the added 12.9033.
                ' Example at height 9: 335.62.
                HeightSoFar = CSng((TargetDashboardHeight - 0.33) * CCCRDLLibrary.c_decPixelsPerCM)

            Else
                ' ChartHeight must have a value here as well.
                HeightSoFar = CSng(Report.ReportRow.ChartHeight.Value * CCCRDLLibrary.c_decPixelsPerCM)
            End If
            xmlblock.sngHeightSoFar = HeightSoFar

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Returns "" for both Nothing and an empty suffix. The suffix is appended to every Name in
    ''' the panel and to every ParentItem built from gauge names, so a reference and its target
    ''' must carry the same suffix to match.
    ''' </summary>
    Public Overrides Function GetRDLSuffix() As String
        If Len(RDLSuffix) = 0 Then
            Return ""
        Else
            Return RDLSuffix
        End If
    End Function

#Region "Gauge Written Objects"

    ''' <summary>
    ''' real values used by the gauge subsections are taken from the class gauge
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property GaugeHeight As Single

    ''' <summary>
    ''' gauge width value takes precedence as a fixed width
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property GaugeWidth As Single?

#Region "Main Gauge Elements"

    ''' <summary>
    ''' Writes the "{Type}Gauges" container for one gauge type. The container is only opened
    ''' once a column of that type is found, so no empty container is written. A column with
    ''' GaugeNumber 1 or a SeparateGauge arrangement starts a new top-level gauge. Every other
    ''' column becomes a sub gauge inside the last top-level gauge of the same type.
    ''' </summary>
    Protected Overridable Sub WriteGauges(ByVal xmlWriter As System.Xml.XmlWriter, ByVal MainGaugeColumns As List(Of FENSALIXGaugeColumn), ChartColumnGaugeType As ChartColumnGaugeType)

        With xmlWriter

            'create a container for the gauges of the given type
            Dim PreviousMainGaugeColumn As FENSALIXGaugeColumn = Nothing
            Dim ColumnCounter As Integer = 0
            Dim HasWrittenGaugesElement As Boolean = False

            For Each MainGaugeColumn In MainGaugeColumns
                If GetChartColumnGaugeType(MainGaugeColumn) = ChartColumnGaugeType Then

                    If Not HasWrittenGaugesElement Then
                        .WriteStartElement(String.Format("{0}Gauges", GaugeType(ChartColumnGaugeType)))
                        HasWrittenGaugesElement = True
                    End If

                    Dim Left As Integer
                    Dim Top As Integer
                    Dim Parent As String = Nothing

                    ' ColumnCounter restarts here, so the quarter limit below applies per
                    ' parent gauge, not per panel.
                    If MainGaugeColumn.GaugeNumber = 1 OrElse MainGaugeColumn.ReportColumn.GaugeArrangement.GetValueOrDefault = GaugeArrangement.SeparateGauge Then
                        Left = 0
                        Top = 0
                        ColumnCounter = 0
                        PreviousMainGaugeColumn = MainGaugeColumn
                    Else

                        ColumnCounter += 1

                        If PreviousMainGaugeColumn IsNot Nothing Then
                            ' Must match the Name that WriteGaugesSectionGauge writes for the
                            ' parent, prefixed with the container name. Example with an empty
                            ' suffix: "RadialGauges.RadialGauge1".
                            Parent = String.Format("{0}Gauges.{0}Gauge{1}", GaugeType(MainGaugeColumn), PreviousMainGaugeColumn.GaugeNumber.ToString & GetRDLSuffix())
                        End If

                        If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, MainGaugeColumn.ReportColumn) Then
                            'sub gauges are placed in the quarters of the parent gauge
                            If ColumnCounter = 1 Then
                                ' Sub gauges take the quarters in this order, as Left/Top
                                ' percentages: first (50, 25), second (25, 25), third (25,
                                ' 50), fourth (50, 50). A fifth sub gauge throws.
                                Left = 50
                                Top = 25
                            ElseIf ColumnCounter = 2 Then
                                Left = 25
                                Top = 25
                            ElseIf ColumnCounter = 3 Then
                                Left = 25
                                Top = 50
                            ElseIf ColumnCounter = 4 Then
                                Left = 50
                                Top = 50
                            Else
                                Throw New FENSALIXTechnicalException("Can't have more than 4 radial sub gauges on an individual gauge")
                            End If
                        Else
                            'linear gauges - they are all just directly next to each other.
                            Left = 70
                            ' Linear sub gauges stack at Left 70 with Top 5, 30, 55 and 80 for
                            ' counters 1 to 4. There is no upper limit here, so a fifth would
                            ' get 105.
                            Top = (25 * ColumnCounter) - 20
                        End If
                    End If

                    WriteGaugesSectionGauge(xmlWriter, MainGaugeColumn, Top, Left, Parent)
                End If
            Next

            ' Closes the container only if it was opened.
            If HasWrittenGaugesElement Then
                .WriteEndElement()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the StateIndicators collection. Unlike WriteGauges, every column takes part in
    ''' the parent tracking, not only indicator columns, so an icon can sit inside a radial or
    ''' linear gauge that precedes it. Only Indicator columns with at least one icon row produce
    ''' output.
    ''' </summary>
    Private Sub WriteIndicatorIcons(ByVal xmlGaugeWriter As System.Xml.XmlWriter, ByVal MainGaugeColumns As List(Of FENSALIXGaugeColumn))

        With xmlGaugeWriter

            Dim PreviousMainGaugeColumn As FENSALIXGaugeColumn = Nothing
            Dim ColumnCounter As Integer = 0
            Dim HasWrittenElement As Boolean = False

            For Each MainGaugeColumn In MainGaugeColumns

                Dim Left As Integer
                Dim Top As Integer
                Dim Parent As String = Nothing

                ' The very first column always starts a new parent here, whatever its
                ' GaugeNumber.
                If PreviousMainGaugeColumn Is Nothing OrElse MainGaugeColumn.ReportColumn.GaugeArrangement.GetValueOrDefault = GaugeArrangement.SeparateGauge Then
                    Left = 0
                    Top = 0
                    ColumnCounter = 0
                    PreviousMainGaugeColumn = MainGaugeColumn
                Else

                    ' The counter counts every grouped column, radial and linear sub gauges
                    ' included. The limit of four on a radial parent therefore covers sub
                    ' gauges and icons together.
                    ColumnCounter += 1

                    If PreviousMainGaugeColumn IsNot Nothing Then
                        Parent = String.Format("{0}Gauges.{0}Gauge{1}", GaugeType(PreviousMainGaugeColumn), PreviousMainGaugeColumn.GaugeNumber.ToString & GetRDLSuffix())
                    End If

                    ' Placement follows the parent's gauge type, not the icon column's own
                    ' type.
                    If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, PreviousMainGaugeColumn.ReportColumn) Then
                        'icons are placed in the quarters of the parent gauge
                        If ColumnCounter = 1 Then
                            Left = 50
                            Top = 25
                        ElseIf ColumnCounter = 2 Then
                            Left = 25
                            Top = 25
                        ElseIf ColumnCounter = 3 Then
                            Left = 25
                            Top = 50
                        ElseIf ColumnCounter = 4 Then
                            Left = 50
                            Top = 50
                        Else
                            Throw New FENSALIXTechnicalException("Can't have more than 4 indicator icons on an individual radial gauge")
                        End If
                    Else
                        'linear gauges - both are just next to each other.
                        Left = 70
                        Top = (25 * ColumnCounter) - 20
                    End If
                End If

                'ICONS
                If GetChartColumnGaugeType(MainGaugeColumn) = ChartColumnGaugeType.Indicator Then
                    Dim IndicatorIconRows = MainGaugeColumn.ReportColumn.FindIndicatorIconsInOrder(True)
                    ' An Indicator column without icon rows is skipped. The StateIndicators
                    ' element is only opened for the first column that has rows, so no empty
                    ' collection is written.
                    If IndicatorIconRows.Length > 0 Then
                        If Not HasWrittenElement Then
                            .WriteStartElement("StateIndicators")
                            HasWrittenElement = True
                        End If
                        ' Built the same way as pointer values, so an icon reacts to the same
                        ' aggregated value a pointer would show.
                        Dim IndicatorExpression = "=" & Me.GetColumnDataExpression(MainGaugeColumn, False)
                        ' The name "Indicator_{N}" carries no RDL suffix.
                        ' WriteGaugeLabelsForGauge builds its ParentItem as
                        ' "StateIndicators.Indicator_{N}" the same way, so both must change
                        ' together.
                        CCCRDLLibrary.WriteIndicatorIcon(xmlGaugeWriter, IndicatorExpression, IndicatorIconRows, Parent, "Indicator_" & MainGaugeColumn.GaugeNumber, Left, Top)
                    End If
                End If

            Next
            If HasWrittenElement Then
                .WriteEndElement()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the whole GaugePanel. The order of sections matters: WriteGauges assigns
    ''' RadiusOrPosition to the gauge columns while writing their scales, and
    ''' WriteGaugeLabelsSection reads those values to place labels. Labels must therefore come
    ''' after the gauge containers. Indicator columns never get a coordinate and fall back to
    ''' label defaults.
    ''' </summary>
    Protected Overridable Sub WriteGauge(ByVal xmlblock As CCCRDLLibrary.XMLBlock, ByVal ReportWidth As Single)

        Dim xmlWriter As XmlWriter = xmlblock.XmlWriter

        'real values used by the gauge subsections are taken from the class level values

        If LoadInDashboard Then
            ' Example with the default TargetDashboardHeight of 9: (9 - 0.33) * 38.71 =
            ' 335.62, plus 12.9033 (one third of 38.71), gives a GaugeHeight of about 348.52.
            GaugeHeight = CSng(((TargetDashboardHeight - 0.33) * CCCRDLLibrary.c_decPixelsPerCM) + 12.903333333333332)
        Else
            ' ChartHeight must have a value here, because reading Value of an empty Nullable
            ' throws InvalidOperationException.
            GaugeHeight = CSng((Me.ReportRow.ChartHeight.Value * CCCRDLLibrary.c_decPixelsPerCM) + 12.903333333333333333333333333D)
        End If

        With xmlWriter
            .WriteStartElement("GaugePanel")

            .WriteAttributeString("Name", Nothing, "GaugePanel1" & GetRDLSuffix())
            ' An unset Chart3DOptions compares as Nothing, so neither branch matches and the
            ' panel gets the strongest shadow, 70.
            If ReportRow.Chart3DOptions = Chart3DOptions.None Then
                .WriteElementString("ShadowIntensity", "0")
            ElseIf ReportRow.Chart3DOptions = Chart3DOptions.Subtle3D Then
                .WriteElementString("ShadowIntensity", "40")
            Else
                .WriteElementString("ShadowIntensity", "70")
            End If

            'Scale and Pointers
            Dim OrderedMainGaugeColumns = FENSALIXGaugeColumn.GetOrderedMainGaugeColumns(Report, ViewForReport)
            'create a container for the radial gauges - this includes radial, streamline and protractor
            WriteGauges(xmlWriter, OrderedMainGaugeColumns, ChartColumnGaugeType.Radial)

            'create a container for the linear gauges
            WriteGauges(xmlWriter, OrderedMainGaugeColumns, ChartColumnGaugeType.Linear)

            'create the icon-based indicator gauges, but don't use a container, so that
            'the icons can be across or down with combinations of icons
            WriteIndicatorIcons(xmlWriter, OrderedMainGaugeColumns)

            'labels collection that adds a default label to the gauge to be configured in the fields section
            WriteGaugeLabelsSection(xmlWriter, OrderedMainGaugeColumns)

            'background
            WriteBackFrameSection(xmlWriter)

            'top picture
            WriteTopImageSection(xmlWriter)

            ''
            ' STYLE
            ''
            WriteGaugeStyleSection(xmlWriter)

            .WriteElementString("AutoLayout", "true")
            'The Name of a ReportItem in the report item collection.
            .WriteElementString("DataSetName", GetDataSetName(True))

            'The height of the gauge in normal RDL Values
            .WriteElementString("Height", CCCRDLLibrary.FormatMeasurementForRDL(Me.GaugeHeight))
            ' An explicit GaugeWidth wins. In a dashboard the width follows the height, e.g.
            ' 348.52 * a DashboardScalarWidth of 1.5 = 522.78. Outside a dashboard with no
            ' GaugeWidth, no Width element is written.
            If Me.GaugeWidth.HasValue Then
                .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(Me.GaugeWidth.Value))
            ElseIf LoadInDashboard Then
                'when loading in the dashboard the width is proportionate to the height
                .WriteElementString("Width", CCCRDLLibrary.FormatMeasurementForRDL(GaugeHeight * Convert.ToSingle(Me.DashboardScalarWidth)))
            End If

            .WriteElementString("ZIndex", "1")
            .WriteEndElement()
            ' After flushing, the block's running height is set to the gauge height, not
            ' increased by it.
            .Flush()

            'change the height so far
            xmlblock.sngHeightSoFar = GaugeHeight
        End With

    End Sub

#End Region

#Region "Written Sections"

#Region "Background Section"
    ''' <summary>
    ''' Panel-level frame with fixed colours. The per-gauge frames in
    ''' WriteGaugesSection_BackFrame follow the report settings instead.
    ''' </summary>
    Protected Overridable Sub WriteBackFrameSection(ByVal GaugeWriter As System.Xml.XmlWriter)

        With GaugeWriter
            .WriteStartElement("BackFrame")

            WriteBackFrameSection_StyleElement(GaugeWriter:=GaugeWriter _
                                               , BorderColourValue:=String.Empty _
                                               , BorderStyleValue:="None" _
                                               , BackgroundColourValue:="Gainsboro" _
                                               , BackgroundGradientTypeValues:="DiagonalLeft" _
                                               , BackgroundGradientEndColourValue:="Gray" _
                                               , BackgroundHatchTypeValue:="None" _
                                               , ShadowOffsetValue:=0.0F)

            WriteFrameBackgroundElement(GaugeWriter:=GaugeWriter _
                                        , BackgroundColourValue:="Silver" _
                                        , BackgroundGradientTypeValues:="DiagonalLeft" _
                                        , BackgroundGradientEndColourValue:="Gray" _
                                        , BackgroundHatchTypeValue:="None")

            WriteEmptyImageElement(GaugeWriter:=GaugeWriter _
                                   , ElementName:="FrameImage")

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Shared by the panel frame, gauge frames, scales, scale ranges and pointers. The border
    ''' colour is only written when it is not blank.
    ''' </summary>
    Protected Overridable Sub WriteBackFrameSection_StyleElement( _
        ByVal GaugeWriter As System.Xml.XmlWriter _
        , ByVal BorderColourValue As String _
        , ByVal BorderStyleValue As String _
        , ByVal BackgroundColourValue As String _
        , ByVal BackgroundGradientTypeValues As String _
        , ByVal BackgroundGradientEndColourValue As String _
        , ByVal BackgroundHatchTypeValue As String _
        , ByVal ShadowOffsetValue As Single)

        With GaugeWriter
            .WriteStartElement("Style")

            .WriteStartElement("Border")
            If Not FENSALIXBlankLibrary.IsBlank(BorderColourValue) Then
                .WriteElementString("Color", BorderColourValue)
            End If
            .WriteElementString("Style", BorderStyleValue)
            .WriteEndElement()

            WriteBackgroundElement_SubElements(GaugeWriter:=GaugeWriter _
                                               , BackgroundColourValue:=BackgroundColourValue _
                                               , BackgroundGradientTypeValues:=BackgroundGradientTypeValues _
                                               , BackgroundGradientEndColourValue:=BackgroundGradientEndColourValue _
                                               , BackgroundHatchTypeValue:=BackgroundHatchTypeValue)

            .WriteElementString("ShadowOffset", CCCRDLLibrary.FormatFontSizeForRDL(ShadowOffsetValue))

            .WriteEndElement()
        End With
    End Sub

#End Region

#Region "Top Image Styling Section"

    ''' <summary>
    ''' populates an empty image element
    ''' </summary>
    ''' <param name="GaugeWriter">the writer for the running document</param>
    ''' <remarks></remarks>
    Protected Overridable Sub WriteTopImageSection(ByVal GaugeWriter As System.Xml.XmlWriter)
        WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="TopImage")
    End Sub

#End Region

#Region "Gauge Global Style Section"

    ''' <summary>
    ''' each of the major sections of the report can be styled differently with 
    ''' colours and other types of stylings
    ''' </summary>
    ''' <param name="GaugeWriter">the writer for the running document</param>
    ''' <remarks></remarks>
    Protected Overridable Sub WriteGaugeStyleSection(ByVal GaugeWriter As System.Xml.XmlWriter)

        ' The feature background colour applies only when ShouldUseRDLFeatureSettings allows
        ' it for this mode and a colour is configured. Otherwise the panel is white.
        With GaugeWriter
            .WriteStartElement("Style")

            .WriteStartElement("Border")
            .WriteElementString("Style", "None")
            .WriteEndElement()

            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso CCCRDLFeatures.DefaultReportBackgroundColour IsNot Nothing Then
                .WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(CCCRDLFeatures.DefaultReportBackgroundColour.Value.ToArgb))
            Else
                .WriteElementString("BackgroundColor", "White")
            End If

            .WriteEndElement()
        End With

    End Sub

#End Region

#Region "Gauge Empty Image Element"

    ''' <summary>
    ''' used to create an empty image element
    ''' </summary>
    ''' <param name="GaugeWriter">the writer for the running document</param>
    ''' <param name="ElementName">the name of the empty image element</param>
    ''' <remarks></remarks>
    Protected Overridable Sub WriteEmptyImageElement(ByVal GaugeWriter As System.Xml.XmlWriter, ByVal ElementName As String)
        ' An External image with an empty Value is how this class fills every image slot that
        ' shows nothing.
        GaugeWriter.WriteStartElement(ElementName)
        GaugeWriter.WriteElementString("Source", "External")
        GaugeWriter.WriteElementString("Value", "")
        GaugeWriter.WriteEndElement()
    End Sub

#End Region

#Region "Gauge background frame element"

    Protected Overridable Sub WriteFrameBackgroundElement(ByVal GaugeWriter As System.Xml.XmlWriter, _
                                                         ByVal BackgroundColourValue As String, _
                                                         ByVal BackgroundGradientTypeValues As String, _
                                                         ByVal BackgroundGradientEndColourValue As String, _
                                                         ByVal BackgroundHatchTypeValue As String)
        With GaugeWriter
            .WriteStartElement("FrameBackground")

            .WriteStartElement("Style")

            WriteBackgroundElement_SubElements(GaugeWriter:=GaugeWriter _
                                               , BackgroundColourValue:=BackgroundColourValue _
                                               , BackgroundGradientTypeValues:=BackgroundGradientTypeValues _
                                               , BackgroundGradientEndColourValue:=BackgroundGradientEndColourValue _
                                               , BackgroundHatchTypeValue:=BackgroundHatchTypeValue)

            .WriteEndElement()

            .WriteEndElement()

        End With
    End Sub

    Protected Overridable Sub WriteBackgroundElement_SubElements(ByVal GaugeWriter As System.Xml.XmlWriter, _
                                                                ByVal BackgroundColourValue As String, _
                                                                ByVal BackgroundGradientTypeValues As String, _
                                                                ByVal BackgroundGradientEndColourValue As String, _
                                                                ByVal BackgroundHatchTypeValue As String)
        With GaugeWriter
            .WriteElementString("BackgroundColor", BackgroundColourValue)
            .WriteElementString("BackgroundGradientType", BackgroundGradientTypeValues)
            .WriteElementString("BackgroundGradientEndColor", BackgroundGradientEndColourValue)
            .WriteElementString("BackgroundHatchType", BackgroundHatchTypeValue)
        End With
    End Sub

#End Region

#End Region

#Region "Gauges Section and content"

    ''' <summary>
    ''' Writes one radial or linear gauge with its scales and back frame. A gauge with a Parent
    ''' is a sub gauge: it gets a simple frame and a 25 x 25 percent box, so four fit as a 2 x 2
    ''' grid on the parent.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSectionGauge(ByVal GaugeWriter As System.Xml.XmlWriter, _
                                             ByVal GaugeColumn As FENSALIXGaugeColumn, _
                                             ByVal Top As Integer, _
                                             ByVal Left As Integer, _
                                             ByVal Parent As String)
        With GaugeWriter
            ' Name pattern "{Type}Gauge{N}" plus suffix. The ParentItem strings in WriteGauges
            ' and WriteGaugeLabelsForGauge are built from the same pattern.
            .WriteStartElement($"{GaugeType(GaugeColumn)}Gauge")
            'The name of the gauge. A member of the Gauges collection
            .WriteAttributeString("Name", Nothing, String.Format("{0}Gauge{1}", GaugeType(GaugeColumn), GaugeColumn.GaugeNumber) & GetRDLSuffix())

            'The number of gauge scales in the Gauges collection.
            'Type is gaugeScales.
            'The gauge is always aligned in the upper left corner, within the rectangle that is defined by the Top, Left, Height, and Width values. 
            'To keep the gauge scale proportionate to the original style, the Height and Width values must maintain the original aspect ratio. 
            'If not, the smallest of the values is used for both the Height and Width. 
            'If either the Height or Width values are left uninitialized, the other is automatically set equal to the other,
            '    to ensure the original aspect ratio.
            WriteGaugesSection_GaugeScales(GaugeWriter:=GaugeWriter, MainGaugeColumn:=GaugeColumn)

            'we only ever want a full frame when there is no parent to make sure
            'there are no little funny artifacts between overlaps and parent locations
            Dim IncludeFullFrame As Boolean = False
            ' Len treats Nothing and "" alike, so both mean a top-level gauge.
            If Len(Parent) = 0 Then
                IncludeFullFrame = True
            End If
            WriteGaugesSection_BackFrame(GaugeWriter:=GaugeWriter _
                                         , GaugeColumn:=GaugeColumn _
                                         , IncludeFullFrame:=IncludeFullFrame)

            'The images printed on the gauge and behind all gauge scales. Not all gauge styles make use of the back image.
            WriteTopImageSection(GaugeWriter)
            'The Boolean flag that indicates whether to clip images or content drawn outside the gauge after resizing.
            .WriteElementString("ClipContent", "true")
            'The name of the ReportItem object to be used as a parent for the gauge. When a gauge is placed inside a container (container is a list or table cell), the parent is the container that encloses the gauge.
            If Len(Parent) > 0 Then
                .WriteElementString("ParentItem", Parent)
            End If

            ' Radial gauges always get NaN. A linear gauge only gets a fixed ratio when
            ' GaugeAspectRatio is set.
            If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, GaugeColumn.ReportColumn) _
                OrElse (Not GaugeColumn.ReportColumn.GaugeAspectRatio.HasValue) Then
                .WriteElementString("AspectRatio", "NaN")
            Else
                .WriteElementString("AspectRatio", GaugeColumn.ReportColumn.GaugeAspectRatio.Value.ToString)
            End If

            'gauges are always 100 percent of the size allocated
            Dim intHeight As Integer = 100
            Dim intWidth As Integer = 100
            If Len(Parent) > 0 Then
                'for mini gauges within a gauge, always use 25 as the
                'height and width will be distributed as a 2x2 of the gauge
                intHeight = 25
                intWidth = 25
            End If
            .WriteElementString("Height", intHeight.ToString)
            .WriteElementString("Left", Left.ToString)
            .WriteElementString("Top", Top.ToString)
            .WriteElementString("Width", intWidth.ToString)

            'this is a radial moving the pivot point
            If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, GaugeColumn.ReportColumn) Then
                ' The pivot sits at the vertical centre, 50, moved by GaugeOffsetY; an offset
                ' of 10 gives 60. WriteGaugeLabelsForGauge adds the same offset to radial
                ' label tops so labels follow the pivot.
                .WriteElementString("PivotY", CStr(50 + GaugeColumn.ReportColumn.GaugeOffsetY.GetValueOrDefault))
            End If

            'end of gauge element
            .WriteEndElement()
        End With
    End Sub

#Region "Scale Section"

    ''' <summary>
    ''' Writes one scale for each run of consecutive columns (the main column first, then its
    ''' AdditionalGaugeScales) that land on the same radius or position. The first pass only
    ''' counts how many distinct scales there will be, because linear gauges need that total to
    ''' space their positions. The second pass gives each column its coordinate and collects
    ''' pointers until the coordinate changes. Only neighbouring columns are compared, so two
    ''' matching columns with a different one between them get separate scales.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_GaugeScales(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                            ByVal MainGaugeColumn As FENSALIXGaugeColumn)

        With GaugeWriter
            'The GaugeScales structure is used to describe one or more gauge scales that are part of a Gauge.
            'A scale is a measured line that represents the range of values for the Pointer objects.
            'A Pointer object measures a Target value against the scale and indicates the value. Alternatively, the pointer indicates a range of values.
            .WriteStartElement("GaugeScales")

            Dim PreviousReportColumn As FENSALIX_Report_ColumnRow = Nothing
            Dim GaugeColumns As New List(Of FENSALIXGaugeColumn)({MainGaugeColumn})
            GaugeColumns.AddRange(MainGaugeColumn.AdditionalGaugeScales)
            Dim GaugeCount As Integer
            For Each GaugeCol In GaugeColumns
                Dim ReportColumn As FENSALIX_Report_ColumnRow = GaugeCol.ReportColumn
                If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, MainGaugeColumn.ReportColumn) Then
                    ' A column counts as a new scale whenever it cannot share the previous
                    ' column's scale. The first column always counts because it has no
                    ' predecessor, so GaugeCount is at least 1 for a linear main column and
                    ' the division in GetPosition never sees zero.
                    If Not CanUsePreviousScaleRadius(ReportColumn, PreviousReportColumn, Me.ScaleRangeMinimumValueOverride, Me.ScaleRangeMaximumValueOverride) Then
                        GaugeCount += 1
                    End If

                ElseIf CCCRDLLibrary.IsLinearGauge(Me.ReportRow, MainGaugeColumn.ReportColumn) Then
                    ' Same counting rule as for radial gauges, using the linear comparison.
                    If Not CanUsePreviousScalePosition(ReportColumn, PreviousReportColumn, Me.ScaleRangeMinimumValueOverride, Me.ScaleRangeMaximumValueOverride) Then
                        GaugeCount += 1
                    End If

                End If
                PreviousReportColumn = ReportColumn
            Next
            ' Reset so the second pass starts from the first column, exactly as the counting
            ' pass did.
            PreviousReportColumn = Nothing
            Dim CoordinateCount As Integer = 0
            Dim OrderedGaugePointers As New List(Of FENSALIXGaugePointer)
            Dim PreviousCoordinate As System.Nullable(Of Byte)
            For Each GaugeCol As FENSALIXGaugeColumn In GaugeColumns
                Dim ReportColumn As FENSALIX_Report_ColumnRow = GaugeCol.ReportColumn
                Dim Coordinate As System.Nullable(Of Byte)
                If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, MainGaugeColumn.ReportColumn) Then

                    ' Each coordinate depends on the previous column's coordinate, so columns
                    ' must be visited in the same order as in the counting pass. The value is
                    ' stored on the column because WriteGaugeLabelsForGauge later reads it to
                    ' place labels and to skip labels for scales shared with the parent.
                    Coordinate = GetRadius(ReportColumn, PreviousReportColumn, PreviousCoordinate, Me.ScaleRangeMinimumValueOverride, Me.ScaleRangeMaximumValueOverride)

                ElseIf CCCRDLLibrary.IsLinearGauge(Me.ReportRow, MainGaugeColumn.ReportColumn) Then

                    Coordinate = GetPosition(ReportColumn, PreviousReportColumn, PreviousCoordinate, GaugeCount, Me.ScaleRangeMinimumValueOverride, Me.ScaleRangeMaximumValueOverride)

                End If
                'assign the coordinate to the FENSALIXGaugeColumn to be later used.
                GaugeCol.RadiusOrPosition = Coordinate

                ' The leading "=" makes the value an RDL expression rather than literal text.
                Dim CurrentDataFieldExpression As String = "=" & GetColumnDataExpression(GaugeCol, False)

                ' When the coordinate changes, the pointers gathered so far are flushed as one
                ' scale named after CoordinateCount, which at this point equals the number of
                ' columns already handled. Example: columns at radius 36, 36 and 26 give
                ' "RadialScale2" with two pointers here, and "RadialScale3" with one pointer
                ' after the loop.
                If OrderedGaugePointers.Count > 0 AndAlso PreviousCoordinate IsNot Nothing Then
                    'Write the scale with the gauge pointers added so far if moving on to a different scale
                    If Coordinate <> PreviousCoordinate.Value Then
                        WriteGaugesSection_GaugeScales_Scale(GaugeWriter, OrderedGaugePointers.ToArray, PreviousCoordinate.Value, CoordinateCount, MainGaugeColumn)
                        OrderedGaugePointers.Clear()
                    End If
                End If
                ' The pointer keeps its 0-based index, which becomes its name suffix, so
                ' pointer names stay unique within this gauge across all its scales.
                OrderedGaugePointers.Add(New FENSALIXGaugePointer(CoordinateCount, CurrentDataFieldExpression, ReportColumn, PreviousReportColumn))
                PreviousCoordinate = Coordinate
                PreviousReportColumn = ReportColumn
                CoordinateCount += 1
            Next
            ' Flushes the last run. At this point PreviousCoordinate holds the coordinate of
            ' the final column.
            If OrderedGaugePointers.Count > 0 Then
                WriteGaugesSection_GaugeScales_Scale(GaugeWriter, OrderedGaugePointers.ToArray, PreviousCoordinate.Value, CoordinateCount, MainGaugeColumn)
            End If

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Builds the RDL value expression for a gauge column, without the leading "=". There are
    ''' three cases. A custom aggregation with text uses that text with field names replaced. If
    ''' no chart column in the report uses custom aggregation, the column's own field is
    ''' aggregated. Otherwise the view column caption is used as the field name.
    ''' </summary>
    Private Function GetColumnDataExpression(ByVal GaugeColumn As FENSALIXGaugeColumn, ByVal IncludeFormatting As Boolean) As String
        Dim ViewColumn As FENSALIX_DataView_ColumnRow = GaugeColumn.ViewColumn
        Dim ReportColumn As FENSALIX_Report_ColumnRow = GaugeColumn.ReportColumn
        Dim DataExpression As String

        ' A Custom type without expression text falls through to the other branches.
        If ReportColumn.ChartAggregationTypeID.GetValueOrDefault = AggregateFunction.Custom AndAlso Len(ReportColumn.ChartAggregationCustomExpressionText) > 0 Then
            DataExpression = CCCRDLLibrary.ReplaceFieldNames(ReportColumn.ChartAggregationCustomExpressionText, Report)
        ElseIf Not Report.HasAtLeastOneChartColumnUsingCustomAggregation Then
            ' Count gives the bare field in parentheses, e.g. "(Fields!Amount.Value)", with no
            ' aggregate function around it.
            If ReportColumn.ChartAggregationTypeID.HasValue AndAlso ReportColumn.ChartAggregationTypeID.Value = AggregateFunction.Count Then
                Dim FieldExpression As String = "Fields!" & CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.GetValidColumnNameForChartOnlyOrDashboardReport(ReportColumn)) & ".Value"
                DataExpression = "(" & FieldExpression & ")"
            Else
                ' ChartAggregationTypeID must have a value here, since Value on an empty
                ' Nullable throws. An empty function name falls back to SUM, e.g.
                ' "SUM(Fields!Amount.Value)".
                Dim AggregateFunctionName As String = DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(ReportColumn.ChartAggregationTypeID.Value, DataFilteringType.ADO_NET_InMemory)
                If Len(AggregateFunctionName) = 0 Then
                    AggregateFunctionName = "SUM"
                End If
                Dim FieldExpression As String = "Fields!" & CCCRDLLibrary.CleanColumnName(CCCRDLLibrary.GetValidColumnNameForChartOnlyOrDashboardReport(ReportColumn)) & ".Value"
                DataExpression = AggregateFunctionName & "(" & FieldExpression & ")"
            End If
        Else
            Dim AggregateFunctionName As String = DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(ReportColumn.ChartAggregationTypeID.Value, DataFilteringType.ADO_NET_InMemory)
            If Len(AggregateFunctionName) = 0 Then
                AggregateFunctionName = "SUM"
            End If
            ' This branch names the field after the view column caption, not the report
            ' column, and has no Count case.
            Dim FieldExpression As String = "Fields!" & CCCRDLLibrary.CleanColumnName(ViewColumn.Caption) & ".Value"
            DataExpression = AggregateFunctionName & "(" & FieldExpression & ")"
        End If

        Return DataExpression
    End Function

    ''' <summary>
    ''' Writes the BackFrame of one gauge. The 3D option sets the base style first, then the
    ''' gauge shape overrides it, and only after that are colours worked out. A custom image
    ''' shape therefore also clears the borders and shadow set earlier.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_BackFrame(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                          ByVal GaugeColumn As FENSALIXGaugeColumn,
                                                          ByVal IncludeFullFrame As Boolean)
        With GaugeWriter
            .WriteStartElement("BackFrame")

            Dim ShadowOffset As Integer = 0
            Dim FrameStyle As String = "Simple"
            Dim GlassEffect As String = "None"
            Dim FrameWidth As Integer = 10
            Dim UseGradient As Boolean = False
            Dim CustomImageName As String = Nothing
            Dim ShowBorders As Boolean = ReportRow.ChartShowBorders.GetValueOrDefault

            Select Case ReportRow.Chart3DOptions.GetValueOrDefault
                Case Chart3DOptions.None
                    FrameStyle = "Simple"
                    GlassEffect = "None"
                    ShadowOffset = 0
                Case Chart3DOptions.Subtle3D
                    FrameStyle = "Simple"
                    GlassEffect = "None"
                    ShadowOffset = 2
                Case Else
                    ' The edged frame, gradient and glass effect are kept for top-level
                    ' gauges. Sub gauges get a simple frame so nothing shows where they
                    ' overlap the parent.
                    If IncludeFullFrame Then
                        FrameStyle = "Edged"
                        UseGradient = True
                        GlassEffect = "Simple"
                    Else
                        FrameStyle = "Simple"
                        GlassEffect = "None"
                    End If
                    ShadowOffset = 3
            End Select

            ' Shape names are compared literally, including the square brackets of "[None]"
            ' and "[Default Flat]".
            Dim GaugeShapeRow As FENSALIX_Report_GaugeShapeRow = GaugeColumn.ReportColumn.FindReportGaugeShape
            If GaugeShapeRow IsNot Nothing Then
                Select Case GaugeShapeRow.Name
                    Case "[None]"
                        FrameStyle = "None"
                        GlassEffect = "None"
                        FrameWidth = 0
                    Case "[Default Flat]"
                        FrameWidth = 0
                    Case "Rectangular Frame", "Rounded Rectangular Frame"
                        FrameWidth = 7
                    Case Else
                        ' Only a shape with a stored custom image switches to an embedded
                        ' frame image. Other shapes keep the 3D-based style.
                        If Not GaugeShapeRow.IsNull(GaugeShapeRow.Table.CustomImageColumn) Then
                            FrameStyle = "None"
                            GlassEffect = "None"
                            ShadowOffset = 0
                            ShowBorders = False
                            ' The FrameImage below refers to this name as an Embedded image.
                            ' It must match the name under which the shape's image is embedded
                            ' in the report.
                            CustomImageName = "CustomImage_" & CCCRDLLibrary.CleanColumnName(GaugeShapeRow.Name)
                        End If
                End Select
            End If

            Dim FrameColourValue As Integer = Color.LightGray.ToArgb
            If ReportRow.GaugeFrameColour.HasValue Then
                FrameColourValue = ReportRow.GaugeFrameColour.Value
            End If
            Dim FrameEndColourValue As Integer = FrameColourValue
            ' With a gradient, the end colour is the frame colour with its brightness modified
            ' by a factor of 0.7. Without one, both ends are the same colour, giving a flat
            ' fill.
            If UseGradient Then
                FrameEndColourValue = CCCHSLColour.ModifyBrightness(Color.FromArgb(FrameColourValue), 0.7).ToArgb
            End If

            Dim BorderStyleValue As String
            If ShowBorders Then
                BorderStyleValue = "Solid"
            Else
                BorderStyleValue = "None"
            End If

            WriteBackFrameSection_StyleElement(GaugeWriter:=GaugeWriter _
                                               , BorderColourValue:=String.Empty _
                                               , BorderStyleValue:=BorderStyleValue _
                                               , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(FrameColourValue) _
                                               , BackgroundGradientTypeValues:="TopBottom" _
                                               , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(FrameEndColourValue) _
                                               , BackgroundHatchTypeValue:="None" _
                                               , ShadowOffsetValue:=ShadowOffset)

            .WriteElementString("GlassEffect", GlassEffect)
            .WriteElementString("FrameShape", GetFrameshape(GaugeShapeRow))
            .WriteElementString("FrameStyle", FrameStyle)
            .WriteElementString("FrameWidth", FrameWidth.ToString)

            ' The inner frame background uses the chart back colour, defaulting to Silver,
            ' with no gradient.
            Dim FrameBackgroundColourValue As Integer = Color.Silver.ToArgb
            If ReportRow.ChartBackColour.HasValue Then
                FrameBackgroundColourValue = ReportRow.ChartBackColour.Value
            End If

            WriteFrameBackgroundElement(GaugeWriter:=GaugeWriter _
                                        , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(FrameBackgroundColourValue) _
                                        , BackgroundGradientTypeValues:="None" _
                                        , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(FrameBackgroundColourValue) _
                                        , BackgroundHatchTypeValue:="None")

            If Len(CustomImageName) = 0 Then
                WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="FrameImage")
            Else
                .WriteStartElement("FrameImage")
                .WriteElementString("Source", "Embedded")
                .WriteElementString("Value", CustomImageName)
                .WriteEndElement()
            End If

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Falls back to "AutoShape" when there is no shape row or its RDLName is empty.
    ''' </summary>
    Private Function GetFrameshape(ByVal GaugeShapeRow As FENSALIX_Report_GaugeShapeRow) As String
        If GaugeShapeRow IsNot Nothing AndAlso Len(GaugeShapeRow.RDLName) > 0 Then
            Return GaugeShapeRow.RDLName
        Else
            Return "AutoShape"
        End If
    End Function

    ''' <summary>
    ''' Writes one scale holding the given pointers. Every scale setting comes from the first
    ''' pointer's column. This works because pointers are only grouped when their columns' scale
    ''' settings match. GaugeCount is the name suffix for the scale and its ranges.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_GaugeScales_Scale(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                  ByVal GaugePointers As FENSALIXGaugePointer(),
                                                                  ByVal RadiusOrPosition As System.Nullable(Of Byte),
                                                                  ByVal GaugeCount As Integer,
                                                                  ByVal MainGaugeColumn As FENSALIXGaugeColumn)
        ' An empty pointer array is rejected before GaugePointers(0) is read.
        FENSALIXCheck.CheckCondition(GaugePointers IsNot Nothing AndAlso GaugePointers.Length > 0, "There must be at least 1 gauge pointer")
        Dim ReportColumn As FENSALIX_Report_ColumnRow = GaugePointers(0).ReportColumn

        With GaugeWriter
            .WriteStartElement(String.Format("{0}Scale", GaugeType(MainGaugeColumn)))
            .WriteAttributeString("Name", Nothing, String.Format("{0}Scale{1}", GaugeType(MainGaugeColumn), GaugeCount) & GetRDLSuffix())

            If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, ReportColumn) Then
                .WriteElementString("Radius", RadiusOrPosition.ToString)

                ' Defaults: the scale starts at 20 degrees and sweeps 320, so it ends at 340.
                Dim StartAngle As System.Nullable(Of Integer) = ReportColumn.GaugeStartAngle
                If Not StartAngle.HasValue Then
                    StartAngle = 20
                End If
                .WriteElementString("StartAngle", StartAngle.ToString)

                Dim SweepAngle As System.Nullable(Of Integer) = ReportColumn.GaugeSweepAngle
                If Not SweepAngle.HasValue Then
                    SweepAngle = 320
                End If
                .WriteElementString("SweepAngle", SweepAngle.ToString)

            ElseIf CCCRDLLibrary.IsLinearGauge(Me.ReportRow, ReportColumn) Then
                .WriteElementString("Position", RadiusOrPosition.ToString)

                ' One margin value is used for both ends of a linear scale.
                Dim GaugeMargin = ReportColumn.GaugeMargin
                If GaugeMargin.HasValue Then
                    .WriteElementString("StartMargin", GaugeMargin.Value.ToString)
                    .WriteElementString("EndMargin", GaugeMargin.Value.ToString)
                End If
            End If

            ' Limits come from the override first, then the column, then 0 and 100. The same
            ' overrides go to GetScaleRangeStartValue and GetScaleRangeEndValue below, so
            ' ranges line up with the scale.
            Dim ScaleMinimumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMinimumValue
            If ScaleRangeMinimumValueOverride.HasValue Then
                ScaleMinimumValue = ScaleRangeMinimumValueOverride.Value
            End If
            If Not ScaleMinimumValue.HasValue Then
                ScaleMinimumValue = 0D
            End If

            Dim ScaleMaximumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMaximumValue
            If ScaleRangeMaximumValueOverride.HasValue Then
                ScaleMaximumValue = ScaleRangeMaximumValueOverride.Value
            End If
            If Not ScaleMaximumValue.HasValue Then
                ScaleMaximumValue = 100D
            End If

            WriteGaugesSection_GaugeScales_GaugePointers(GaugeWriter, GaugePointers, MainGaugeColumn)

            ' ScaleRanges is only written when at least one of the three colours is set. A
            ' range without a colour is never written.
            If ReportColumn.ScaleRange1Colour.HasValue OrElse
                ReportColumn.ScaleRange2Colour.HasValue OrElse
                ReportColumn.ScaleRange3Colour.HasValue Then

                .WriteStartElement("ScaleRanges")

                Dim Range1StartValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeStartValue(ReportColumn.ScaleRange1StartValue, ReportColumn, ScaleRangeMinimumValueOverride)
                Dim Range1EndValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeEndValue(ReportColumn.ScaleRange1EndValue, ReportColumn, ScaleRangeMaximumValueOverride)
                Dim Range2StartValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeStartValue(ReportColumn.ScaleRange2StartValue, ReportColumn, ScaleRangeMinimumValueOverride)
                Dim Range2EndValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeEndValue(ReportColumn.ScaleRange2EndValue, ReportColumn, ScaleRangeMaximumValueOverride)
                Dim Range3StartValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeStartValue(ReportColumn.ScaleRange3StartValue, ReportColumn, ScaleRangeMinimumValueOverride)
                Dim Range3EndValue As Decimal = FENSALIX_Report_ColumnDataTable.GetScaleRangeEndValue(ReportColumn.ScaleRange3EndValue, ReportColumn, ScaleRangeMaximumValueOverride)

                'overlapping ranges are written as a blended range
                If Range1EndValue > Range2StartValue AndAlso
                    ReportColumn.ScaleRange1Colour.HasValue AndAlso
                    ReportColumn.ScaleRange2Colour.HasValue Then
                    ' An overlap of ranges 1 and 2 becomes a separate blended range, number 4,
                    ' fading from colour 1 to colour 2. The two ranges are then cut back to
                    ' either side of it. Example: range 1 from 0 to 60 and range 2 from 40 to
                    ' 100 give range 1 from 0 to 40, range 4 from 40 to 60 and range 2 from 60
                    ' to 100.
                    WriteGaugesSection_GaugeScales_ScaleRange(GaugeWriter, Range2StartValue, Range1EndValue, GaugeCount, ReportColumn.ScaleRange1Colour.Value, ReportColumn.ScaleRange2Colour.Value, 4, MainGaugeColumn)
                    Dim SwapValue As Decimal = Range1EndValue
                    Range1EndValue = Range2StartValue
                    Range2StartValue = SwapValue
                End If

                ' Same treatment for ranges 2 and 3, written as range 5. It runs after the
                ' first swap, which only changed Range2StartValue, so Range2EndValue is still
                ' the configured end.
                If Range2EndValue > Range3StartValue AndAlso
                    ReportColumn.ScaleRange2Colour.HasValue AndAlso
                    ReportColumn.ScaleRange3Colour.HasValue Then
                    WriteGaugesSection_GaugeScales_ScaleRange(GaugeWriter, Range3StartValue, Range2EndValue, GaugeCount, ReportColumn.ScaleRange2Colour.Value, ReportColumn.ScaleRange3Colour.Value, 5, MainGaugeColumn)
                    Dim SwapValue As Decimal = Range2EndValue
                    Range2EndValue = Range3StartValue
                    Range3StartValue = SwapValue
                End If

                If ReportColumn.ScaleRange1Colour.HasValue Then
                    WriteGaugesSection_GaugeScales_ScaleRange(GaugeWriter, Range1StartValue, Range1EndValue, GaugeCount, ReportColumn.ScaleRange1Colour.Value, ReportColumn.ScaleRange1Colour.Value, 1, MainGaugeColumn)
                End If

                If ReportColumn.ScaleRange2Colour.HasValue Then
                    WriteGaugesSection_GaugeScales_ScaleRange(GaugeWriter, Range2StartValue, Range2EndValue, GaugeCount, ReportColumn.ScaleRange2Colour.Value, ReportColumn.ScaleRange2Colour.Value, 2, MainGaugeColumn)
                End If

                If ReportColumn.ScaleRange3Colour.HasValue Then
                    WriteGaugesSection_GaugeScales_ScaleRange(GaugeWriter, Range3StartValue, Range3EndValue, GaugeCount, ReportColumn.ScaleRange3Colour.Value, ReportColumn.ScaleRange3Colour.Value, 3, MainGaugeColumn)
                End If

                .WriteEndElement()
            End If

            WriteBackFrameSection_StyleElement(GaugeWriter:=GaugeWriter _
                                               , BorderColourValue:=String.Empty _
                                               , BorderStyleValue:="None" _
                                               , BackgroundColourValue:="CornflowerBlue" _
                                               , BackgroundGradientTypeValues:="None" _
                                               , BackgroundGradientEndColourValue:="White" _
                                               , BackgroundHatchTypeValue:="None" _
                                               , ShadowOffsetValue:=0.0F)

            ' The Decimal limits are converted to Single for the value elements.
            WriteGaugesSection_GaugeScales_MinimumValue(GaugeWriter, Convert.ToSingle(ScaleMinimumValue.Value))
            WriteGaugesSection_GaugeScales_MaximumValue(GaugeWriter, Convert.ToSingle(ScaleMaximumValue.Value))

            'the scale colour contrasts with the chart background if not set
            Dim ScaleColour As System.Nullable(Of Integer) = ReportRow.ChartScaleColour
            ' Without a configured scale colour the scale contrasts with the chart background:
            ' black when its HSL lightness is above 0.6, white otherwise, and black when no
            ' background is set. The same colour is used for tick marks and scale labels.
            If Not ScaleColour.HasValue Then
                Dim ChartBackColour As System.Nullable(Of Integer) = ReportRow.ChartBackColour
                If ChartBackColour.HasValue Then
                    If CCCHSLColour.RGB_to_HSL(Color.FromArgb(ChartBackColour.Value)).L > 0.6 Then
                        ScaleColour = Color.Black.ToArgb
                    Else
                        ScaleColour = Color.White.ToArgb
                    End If
                Else
                    ScaleColour = Color.Black.ToArgb
                End If
            End If

            WriteGaugesSection_GaugeScales_GaugeMajorTickMarks(GaugeWriter, ScaleColour.Value)
            WriteGaugesSection_GaugeScales_GaugeMinorTickMarks(GaugeWriter, ScaleColour.Value)
            WriteGaugesSection_GaugeScales_MaximumPin(GaugeWriter)
            WriteGaugesSection_GaugeScales_MinimumPin(GaugeWriter)
            WriteGaugesSection_GaugeScales_ScaleLabels(GaugeWriter, ScaleColour.Value)

            ' The scale Multiplier is the inverse of the label multiplier. Example: a setting
            ' of 1000 gives 0.001, so 25000 is labelled 25 and the caption shows "x 1000". A
            ' stored 0 must not reach this line, since Decimal division by zero throws
            ' DivideByZeroException.
            Dim Multiplier As Decimal
            If Not ReportColumn.GaugeMultiplyScaleLabelsBy.HasValue Then
                Multiplier = 1D
            Else
                Multiplier = 1D / ReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault
            End If
            .WriteElementString("Multiplier", Multiplier.ToString)
            .WriteElementString("Interval", "NaN")
            .WriteElementString("IntervalOffset", "NaN")
            .WriteElementString("Width", "0")

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' To indicate to scale seems most appropriate for positioning the specified gauge pointers
    ''' </summary>
    ''' <param name="ReportColumn">The column of the report to base the gauge on</param>
    ''' <param name="PreviousReportColumn">The column of the previous gauge</param>
    ''' <param name="PreviousRadius">The coordinate value of the previous gauge</param>
    ''' <param name="ScaleRangeMinimumValueOverride">
    ''' If set this value is used to override the scale range minimum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent.
    ''' </param>
    ''' <param name="ScaleRangeMaximumValueOverride">
    ''' If set this value is used to override the scale range maximum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent
    ''' </param>
    ''' <returns>Nothing  if unsure which scale to use. Otherwise the byte to use as the RadiusOrPosition value of the scale</returns>
    ''' <remarks></remarks>
    Private Shared Function GetRadius(ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousRadius As System.Nullable(Of Byte), ByVal ScaleRangeMinimumValueOverride As System.Nullable(Of Decimal), ByVal ScaleRangeMaximumValueOverride As System.Nullable(Of Decimal)) As System.Nullable(Of Byte)
        ' Radial scales nest inwards. A column with its own GaugeRadius keeps it unchanged.
        ' Otherwise the column reuses the previous radius when the scale settings match, or
        ' else shrinks it to 72 percent. Example from the default 36: 36, 26, 19, 14, 10, and
        ' because 10 is not above 11 the next scale starts again at 36.
        Dim Radius = ReportColumn.GaugeRadius
        If Radius Is Nothing Then
            Dim rad As Byte = 36
            If ReportColumn.GaugeRadius IsNot Nothing Then
                rad = ReportColumn.GaugeRadius.Value
            End If


            If Not PreviousReportColumn Is Nothing _
            AndAlso Not PreviousRadius Is Nothing _
            Then
                If CanUsePreviousScaleRadius(ReportColumn, PreviousReportColumn, ScaleRangeMinimumValueOverride, ScaleRangeMaximumValueOverride) Then
                    Radius = PreviousRadius
                ElseIf PreviousRadius.Value > 11 Then
                    ' CByte rounds to nearest, so 36 * 0.72 = 25.92 becomes 26.
                    Radius = CByte(PreviousRadius.Value * 0.72)
                Else
                    Radius = rad
                End If
            Else
                Radius = rad
            End If

        End If
        Return Radius
    End Function

    ''' <summary>
    ''' Two adjacent radial columns share a scale only when everything that shapes the scale
    ''' matches: the label multiplier, the start and sweep angles, the three range colours and
    ''' limits, and the scale minimum and maximum. Unset values compare as their type defaults,
    ''' so an unset value and an explicit 0 count as equal.
    ''' </summary>
    Private Shared Function CanUsePreviousScaleRadius(ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousReportColumn As FENSALIX_Report_ColumnRow, ByVal ScaleRangeMinValueOverride As System.Nullable(Of Decimal), ByVal ScaleRangeMaxValueOverride As System.Nullable(Of Decimal)) As Boolean
        If PreviousReportColumn Is Nothing Then
            Return False
        End If

        Dim ScaleRangeMaximumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMaximumValue
        Dim prevScaleRangeMaximumValue As System.Nullable(Of Decimal) = PreviousReportColumn.ScaleRangeMaximumValue
        ' With an override both sides get the same limit, so differing per-column limits no
        ' longer prevent sharing.
        If ScaleRangeMaxValueOverride IsNot Nothing Then
            ScaleRangeMaximumValue = ScaleRangeMaxValueOverride.Value
            prevScaleRangeMaximumValue = ScaleRangeMaxValueOverride.Value
        End If

        Dim ScaleRangeMinimumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMinimumValue
        Dim prevScaleRangeMinimumValue As System.Nullable(Of Decimal) = PreviousReportColumn.ScaleRangeMinimumValue
        If ScaleRangeMinValueOverride IsNot Nothing Then
            ScaleRangeMinimumValue = ScaleRangeMinValueOverride.Value
            prevScaleRangeMinimumValue = ScaleRangeMinValueOverride.Value
        End If

        Return ReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault = PreviousReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault AndAlso
               ReportColumn.GaugeStartAngle.GetValueOrDefault = PreviousReportColumn.GaugeStartAngle.GetValueOrDefault AndAlso
               ReportColumn.GaugeSweepAngle.GetValueOrDefault = PreviousReportColumn.GaugeSweepAngle.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange1Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange2Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange3Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange1StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange1EndValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange2StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange2EndValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange3StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange3EndValue.GetValueOrDefault AndAlso
               ScaleRangeMinimumValue.GetValueOrDefault = prevScaleRangeMinimumValue.GetValueOrDefault AndAlso
               ScaleRangeMaximumValue.GetValueOrDefault = prevScaleRangeMaximumValue.GetValueOrDefault
    End Function

    ''' <summary>
    ''' To indicate to scale seems most appropriate for positioning the specified gauge pointers
    ''' </summary>
    ''' <param name="ReportColumn">The column of the report to base the gauge on</param>
    ''' <param name="PreviousReportColumn">The column of the previous gauge</param>
    ''' <param name="PreviousPosition">The coordinate value of the previous gauge</param>
    ''' <param name="TotalGauges">The total number of gauges to be presented</param>
    ''' <param name="ScaleRangeMinimumValueOverride">
    ''' If set this value is used to override the scale range minimum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent.
    ''' </param>
    ''' <param name="ScaleRangeMaximumValueOverride">
    ''' If set this value is used to override the scale range maximum value for all scale
    ''' classes. This is to be used when producing multiple related gauges so that the scale
    ''' markings can be consistent
    ''' </param>
    ''' <returns>Nothing  if unsure which scale to use. Otherwise the byte to use as the RadiusOrPosition value of the scale</returns>
    ''' <remarks></remarks>
    Private Shared Function GetPosition(ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousPosition As System.Nullable(Of Byte), ByVal TotalGauges As Integer, ByVal ScaleRangeMinimumValueOverride As System.Nullable(Of Decimal), ByVal ScaleRangeMaximumValueOverride As System.Nullable(Of Decimal)) As System.Nullable(Of Byte)
        ' Linear positions split 85 percent of the gauge between the counted scales and start
        ' half a step after 10. Example with TotalGauges = 3: the step is 85 \ 3 = 28 and the
        ' first position is 10 + 14 = 24, then 52 and 80. A fourth distinct scale wraps back
        ' to 24 because 80 is not below 100 - 28. TotalGauges must be at least 1.
        Dim SeparationPercentage As Byte = CByte(85 \ TotalGauges)
        ' With TotalGauges = 1 the step is 85, and 10 + 42.5 is rounded by CByte to the even
        ' value 52.
        Dim DefaultStartingValue As Byte = CByte(10 + (SeparationPercentage / 2))
        Dim Position As System.Nullable(Of Byte) = Nothing

        If Position Is Nothing Then

            If PreviousReportColumn IsNot Nothing _
            AndAlso PreviousPosition IsNot Nothing _
            Then
                ' A column that can share the previous scale reuses its position, so the
                ' caller gathers its pointer onto that same scale.
                If CanUsePreviousScalePosition(ReportColumn, PreviousReportColumn, ScaleRangeMinimumValueOverride, ScaleRangeMaximumValueOverride) Then
                    Position = PreviousPosition
                ElseIf PreviousPosition.Value < (100 - SeparationPercentage) Then
                    Position = CByte(PreviousPosition.Value + SeparationPercentage)
                Else
                    Position = DefaultStartingValue
                End If
            Else
                Position = DefaultStartingValue
            End If
        End If

        Return Position
    End Function

    ''' <summary>
    ''' Same rule as CanUsePreviousScaleRadius, except that linear scales compare GaugeMargin
    ''' instead of the start and sweep angles.
    ''' </summary>
    Private Shared Function CanUsePreviousScalePosition(ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal PreviousReportColumn As FENSALIX_Report_ColumnRow, ByVal ScaleRangeMinValueOverride As System.Nullable(Of Decimal), ByVal ScaleRangeMaxValueOverride As System.Nullable(Of Decimal)) As Boolean
        If PreviousReportColumn Is Nothing Then
            Return False
        End If

        Dim ScaleRangeMaximumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMaximumValue
        Dim prevScaleRangeMaximumValue As System.Nullable(Of Decimal) = PreviousReportColumn.ScaleRangeMaximumValue
        If ScaleRangeMaxValueOverride IsNot Nothing Then
            ScaleRangeMaximumValue = ScaleRangeMaxValueOverride.Value
            prevScaleRangeMaximumValue = ScaleRangeMaxValueOverride.Value
        End If

        Dim ScaleRangeMinimumValue As System.Nullable(Of Decimal) = ReportColumn.ScaleRangeMinimumValue
        Dim prevScaleRangeMinimumValue As System.Nullable(Of Decimal) = PreviousReportColumn.ScaleRangeMinimumValue
        If ScaleRangeMinValueOverride IsNot Nothing Then
            ScaleRangeMinimumValue = ScaleRangeMinValueOverride.Value
            prevScaleRangeMinimumValue = ScaleRangeMinValueOverride.Value
        End If

        Return ReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault = PreviousReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange1Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange2Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3Colour.GetValueOrDefault = PreviousReportColumn.ScaleRange3Colour.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange1StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange1EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange1EndValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange2StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange2EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange2EndValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3StartValue.GetValueOrDefault = PreviousReportColumn.ScaleRange3StartValue.GetValueOrDefault AndAlso
               ReportColumn.ScaleRange3EndValue.GetValueOrDefault = PreviousReportColumn.ScaleRange3EndValue.GetValueOrDefault AndAlso
               ReportColumn.GaugeMargin.GetValueOrDefault = PreviousReportColumn.GaugeMargin.GetValueOrDefault AndAlso
               ScaleRangeMinimumValue.GetValueOrDefault = prevScaleRangeMinimumValue.GetValueOrDefault AndAlso
               ScaleRangeMaximumValue.GetValueOrDefault = prevScaleRangeMaximumValue.GetValueOrDefault
    End Function

    Protected Overridable Sub WriteGaugesSection_GaugeScales_MaximumValue(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                         ByVal intMaxValue As Single)

        With GaugeWriter
            .WriteStartElement("MaximumValue")
            .WriteElementString("Value", intMaxValue.ToString)
            .WriteElementString("Multiplier", "1")
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_MinimumValue(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                         ByVal intMinValue As Single)
        'element shows the least value to be displayed by the gauge in the scales      
        With GaugeWriter
            .WriteStartElement("MinimumValue")
            'Numeric expression
            .WriteElementString("Value", intMinValue.ToString)
            'Numeric expression that multiplies the result of the Value expression.
            .WriteElementString("Multiplier", "1")
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugeMajorTickMarks(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                                 ByVal ScaleColour As Integer)
        'shows the long tick marks in the numeric distances between - a subset of a scale
        With GaugeWriter
            .WriteStartElement("GaugeMajorTickMarks")
            .WriteElementString("Interval", "NaN")
            .WriteElementString("IntervalOffset", "NaN")
            .WriteStartElement("Style")
            'Used to describe the border of a style.
            .WriteStartElement("Border")
            'Numeric expression that describes the color of the border.
            .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(ScaleColour))
            'Numeric expression that describes the style of the border.
            .WriteElementString("Style", "None")
            'End of border section
            .WriteEndElement()
            'Numeric expression that describes the color of the background.
            .WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(ScaleColour))
            'end of style section
            .WriteEndElement()


            'type of gauge ticks - Cross is default
            .WriteElementString("Placement", "Cross")

            'Numeric expression that describes the image that is drawn on the tick mark.
            WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="TickMarkImage")

            'Numeric expression that describes the length of the tick mark.
            .WriteElementString("Length", "14")
            'Numeric expression that describes the width of the tick mark.
            .WriteElementString("Width", "3")
            .WriteElementString("Shape", "Triangle")
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugeMinorTickMarks(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                                 ByVal ScaleColour As Integer)
        'describes the short tick marks in the numeric distances between - as a subset of the scale measurements

        With GaugeWriter
            ' Minor tick marks use the scale colour with alpha 200 of 255, so they are
            ' slightly see-through.
            .WriteStartElement("GaugeMinorTickMarks")
            .WriteElementString("Interval", "NaN")
            .WriteElementString("IntervalOffset", "NaN")
            'similar to the major tick marks but smaller
            'output the colour in lighter opacity
            With GaugeWriter
                'colour 0-fully transparent 255-fully opaque
                ScaleColour = Color.FromArgb(200, Color.FromArgb(ScaleColour)).ToArgb
                .WriteStartElement("Style")
                'Used to describe the border of a style.
                .WriteStartElement("Border")
                'Numeric expression that describes the color of the border.
                .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(ScaleColour))
                'Numeric expression that describes the style of the border.
                .WriteElementString("Style", "None")
                'End of border section
                .WriteEndElement()
                'Numeric expression that describes the color of the background.
                .WriteElementString("BackgroundColor", CCCRDLLibrary.FormatColourForRDL(ScaleColour))
                'end of style section
                .WriteEndElement()
            End With
            'type of gauge ticks - Cross is default
            .WriteElementString("Placement", "Cross")

            'Numeric expression that describes the image that is drawn on the tick mark.
            WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="TickMarkImage")

            'Numeric expression that describes the length of the tick mark.
            .WriteElementString("Length", "7")
            'Numeric expression that describes the width of the tick mark.
            'only show thin marker if axis lines are shown in the chart settings
            Dim Width = 1
            ' Width 0 hides the minor ticks unless axis lines are switched on. An unset
            ' setting counts as off.
            If Not ReportRow.ChartShowAxisLines.GetValueOrDefault Then Width = 0
            .WriteElementString("Width", Width.ToString)

            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_MaximumPin(ByVal GaugeWriter As System.Xml.XmlWriter)
        'Represents the maximum pin of a radial gauge thermometer. The element type is gaugeInputValue. 
        With GaugeWriter
            .WriteStartElement("MaximumPin")

            'The pin label - are represented by the TextBox type. 
            .WriteStartElement("PinLabel")

            'Uses standard style substructure
            .WriteStartElement("Style")

            ' The pin label uses the configured gauge label font size when feature settings
            ' apply, otherwise 12.
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso
                CCCRDLFeatures.DefaultGaugeLabelFontSize IsNot Nothing Then
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultGaugeLabelFontSize.Value))
            Else
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(12))
            End If
            .WriteEndElement()

            'Numeric expression that specifies how far from the scale to display the pin label.
            .WriteElementString("DistanceFromScale", "0")

            .WriteEndElement()


            'The style of the radial gauge pin.
            'Uses standard style substructure
            .WriteStartElement("Style")

            'Border 
            .WriteStartElement("Border")
            'Numeric expression that describes the color of the border.
            .WriteElementString("Color", "DimGray")
            'Numeric expression that describes the style of the border.
            .WriteElementString("Style", "Solid")
            'End of border section
            .WriteEndElement()

            'Numeric expression that describes the color of the background.

            .WriteElementString("BackgroundColor", "WhiteSmoke")

            .WriteEndElement()

            'Numeric expression that describes the style of the tick mark.
            .WriteElementString("Placement", "Cross")

            'The image scale
            WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="TickMarkImage")

            'Numeric expression that describes the length of the pin.
            .WriteElementString("Length", "6")
            'Numeric expression that describes the width of the pin.
            .WriteElementString("Width", "6")
            'Enumeration of the NeedleShape type . Ex. Circle
            .WriteElementString("Shape", "Circle")

            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_MinimumPin(ByVal GaugeWriter As System.Xml.XmlWriter)
        'Represents the minimum pin of a radial gauge thermometer. The element type is gaugeInputValue.  

        With GaugeWriter
            .WriteStartElement("MinimumPin")
            ''
            ' PinLabel
            ''
            'The pin label - are represented by the TextBox type. 
            .WriteStartElement("PinLabel")

            'Uses standard style substructure
            .WriteStartElement("Style")

            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso
                CCCRDLFeatures.DefaultGaugeLabelFontSize IsNot Nothing Then
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultGaugeLabelFontSize.Value))
            Else
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(12))
            End If

            .WriteEndElement()

            'Numeric expression that specifies how far from the scale to display the pin label.
            .WriteElementString("DistanceFromScale", "0")
            '
            ' end PIN LABEL ELEMENT
            ''
            .WriteEndElement()

            ''
            ' Gauge pin style
            ''
            'The style of the radial gauge pin.
            'Uses standard style substructure
            .WriteStartElement("Style")

            'Border 
            .WriteStartElement("Border")
            'Numeric expression that describes the color of the border.
            .WriteElementString("Color", "DimGray")
            'Numeric expression that describes the style of the border.
            .WriteElementString("Style", "Solid")
            'End of border section
            .WriteEndElement()

            'Numeric expression that describes the color of the background.
            .WriteElementString("BackgroundColor", "WhiteSmoke")

            .WriteEndElement()

            'Numeric expression that describes the style of the tick mark.
            .WriteElementString("Placement", "Cross")

            'The image scale
            WriteEmptyImageElement(GaugeWriter:=GaugeWriter, ElementName:="TickMarkImage")

            'Numeric expression that describes the length of the pin.
            .WriteElementString("Length", "6")
            'Numeric expression that describes the width of the pin.
            .WriteElementString("Width", "6")
            'Enumeration of the NeedleShape type . Ex. Circle
            .WriteElementString("Shape", "Circle")

            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_ScaleLabels(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                         ByVal ScaleColour As Integer)

        With GaugeWriter
            'shows the text above and below regions of the radial and larger linear gauges
            .WriteStartElement("ScaleLabels")

            .WriteStartElement("Style")

            'Expression that describes the name of font.
            .WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(LoadInDashboard))

            'Expression that describes the point size of the font.
            'Use actual size - there is no scaling - no matter what the size of the renderer.
            'i.e. if it is 2pt it stays at 2pt on different renderers, not bigger or smaller
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(LoadInDashboard) AndAlso
                CCCRDLFeatures.DefaultGaugeScaleFontSize IsNot Nothing Then
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultGaugeScaleFontSize.Value))
            Else
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(11))
            End If

            'Numeric expression that describes the typographic color of the text element.
            .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(ScaleColour))

            .WriteEndElement()

            'Numeric expression that specifies the scale label interval.
            .WriteElementString("Interval", "NaN")
            'Numeric expression that specifies which scale labels in a series of scale labels are omitted.
            .WriteElementString("IntervalOffset", "NaN")

            'Numeric expression that specifies how far from the scale to show the text or numbers.
            .WriteElementString("DistanceFromScale", "0")
            'expression that specifies whether the scale labels rotate with the tick marks on a radial gauge.
            .WriteElementString("RotateLabels", "true")
            'Boolean expression that specifies whether to show the ending scale label.
            .WriteElementString("ShowEndLabels", "true")
            'Boolean expression that specifies whether the font size of the scale labels scales with the gauge. 
            .WriteElementString("UseFontPercent", "true")

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes one coloured band. The start and end colours differ only for the blended overlap
    ''' ranges 4 and 5; plain ranges pass the same colour twice. ScaleRangeNumber keeps range
    ''' names unique within a scale, e.g. "RadialRange3_4".
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_GaugeScales_ScaleRange(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                       ByVal ScaleRangeStartValue As Decimal,
                                                                       ByVal ScaleRangeEndValue As Decimal,
                                                                       ByVal GaugeCount As Integer,
                                                                       ByVal ScaleRangeStartColour As Integer,
                                                                       ByVal ScaleRangeEndColour As Integer,
                                                                       ByVal ScaleRangeNumber As Byte,
                                                                       ByVal MainGaugeColumn As FENSALIXGaugeColumn)
        'the groups of sections for the various colours / zones.

        With GaugeWriter
            .WriteStartElement("ScaleRange")
            .WriteAttributeString("Name", Nothing, String.Format("{0}Range{1}_{2}", GaugeType(MainGaugeColumn), GaugeCount, ScaleRangeNumber) & GetRDLSuffix())

            WriteBackFrameSection_StyleElement(GaugeWriter:=GaugeWriter _
                                               , BorderColourValue:=Nothing _
                                               , BorderStyleValue:="None" _
                                               , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(ScaleRangeStartColour) _
                                               , BackgroundGradientTypeValues:="DiagonalLeft" _
                                               , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(ScaleRangeEndColour) _
                                               , BackgroundHatchTypeValue:="None" _
                                               , ShadowOffsetValue:=0.0F)

            WriteGaugesSection_GaugeScales_StartValue(GaugeWriter, ScaleRangeStartValue)

            WriteGaugesSection_GaugeScales_EndValue(GaugeWriter, ScaleRangeEndValue)

            .WriteElementString("DistanceFromScale", "0")
            'For placement in linear gauge scales whether inside or outside
            .WriteElementString("StartWidth", "15")
            .WriteElementString("EndWidth", "15")
            'The position of the start- and end width strokes relative to the tick marks. Values are: Cross, Inside, Outside.
            .WriteElementString("Placement", "Cross")

            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_StartValue(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                        ByVal StartValue As Decimal)
        With GaugeWriter

            .WriteStartElement("StartValue")
            'Numeric expression that specifies the starting point of a gauge scale or gauge scale range.
            .WriteElementString("Value", StartValue.ToString)
            'Numeric expression that multiplies the result of the Value expression.
            .WriteElementString("Multiplier", "1")
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_EndValue(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                    ByVal EndValue As Decimal)
        With GaugeWriter

            .WriteStartElement("EndValue")
            .WriteElementString("Value", EndValue.ToString)
            .WriteElementString("Multiplier", "1")
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes one pointer per grouped column. The pointer colour is the column's chart colour,
    ''' else its label font colour, else black.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugePointers(ByVal GaugeWriter As System.Xml.XmlWriter, GaugePointers As FENSALIXGaugePointer(), ByVal MainGaugeColumn As FENSALIXGaugeColumn)
        With GaugeWriter

            Dim pointerWidth As Decimal = 15

            .WriteStartElement("GaugePointers")
            ''
            ' WRITE THE ELEMENTS OF THE GAUGEPOINTER COLLECTION 
            ''
            For Each GP In GaugePointers

                pointerWidth = 15
                Dim DataFieldExpression = GP.DataFieldExpression
                Dim GaugeCount = GP.GaugeCount

                Dim MarkerColourValue = Color.Black.ToArgb
                Dim ReportColumn = GP.ReportColumn
                If ReportColumn.ChartColour IsNot Nothing Then
                    MarkerColourValue = ReportColumn.ChartColour.Value
                ElseIf ReportColumn.LabelFontColour IsNot Nothing Then
                    MarkerColourValue = ReportColumn.LabelFontColour.Value
                End If
                Dim PointerType = ReportColumn.GaugePointerType

                ''
                ' Name
                ''
                'The name of the gauge pointer. A member of the Gauges collection
                .WriteStartElement($"{GaugeType(MainGaugeColumn)}Pointer")
                .WriteAttributeString("Name", Nothing, String.Format("{0}Pointer{1}", GaugeType(MainGaugeColumn), GaugeCount) & GetRDLSuffix())

                ''
                ' Type
                ''
                ' GaugePointer Type is either a needle, thermometer, marker or bar
                If CCCRDLLibrary.IsLinearGauge(Me.ReportRow, ReportColumn) Then
                    ' For linear gauges only Default, Marker, Bar and Thermometer produce a
                    ' Type element. Other pointer types write none.
                    Select Case PointerType.GetValueOrDefault
                        Case GaugePointerType.Default, GaugePointerType.Marker
                            .WriteElementString("Type", "Marker")
                        Case GaugePointerType.Bar
                            .WriteElementString("Type", "Bar")
                        Case GaugePointerType.Thermometer
                            .WriteElementString("Type", "Thermometer")
                    End Select
                Else
                    ' For radial gauges Default and Pointer give a Needle. The arrow and tail
                    ' types write no Type element here but still choose a NeedleStyle below.
                    Select Case PointerType.GetValueOrDefault
                        Case GaugePointerType.Default, GaugePointerType.Pointer
                            .WriteElementString("Type", "Needle")
                        Case GaugePointerType.Bar
                            .WriteElementString("Type", "Bar")
                            pointerWidth = 11
                        Case GaugePointerType.Marker
                            .WriteElementString("Type", "Marker")
                    End Select
                End If

                ' Linear pointers get thermometer settings. Radial ones get a pointer cap and
                ' a needle style instead.
                If CCCRDLLibrary.IsLinearGauge(Me.ReportRow, ReportColumn) Then
                    .WriteStartElement("Thermometer")

                    'style: (default)Default, Capsule, Rectangular
                    .WriteElementString("Style", "")
                    'Numeric expression that describes the width, in relation to the width of the thermometer, of the thermometer bulb.
                    .WriteElementString("BulbSize", "35")
                    .WriteEndElement()
                Else

                    'Changing style of the needle extension according to chart type
                    WriteGaugesSection_GaugeScales_GaugePointers_PointerCap(GaugeWriter, DataFieldExpression)
                    ''
                    ' Style of the pointer - a tail, a tapered needle or just an arrow
                    ''
                    Select Case PointerType.GetValueOrDefault
                        Case GaugePointerType.PointerWithTail
                            .WriteElementString("NeedleStyle", "TaperedWithTail")
                        Case GaugePointerType.Arrow
                            .WriteElementString("NeedleStyle", "StealthArrow")
                        Case GaugePointerType.ArrowWithTail
                            .WriteElementString("NeedleStyle", "StealthArrowWithTail")
                        Case Else
                            .WriteElementString("NeedleStyle", "Tapered")
                    End Select

                End If


                ''
                ' Edge Intensivity
                ''
                'Flat, 3D subtle or 3D obvious
                Dim IntEdgeIntensity As Integer = 0
                ' The 3D option becomes the pointer's shadow offset: 0, 2 or 3.
                Select Case ReportRow.Chart3DOptions.GetValueOrDefault
                    Case Chart3DOptions.None
                        IntEdgeIntensity = 0
                    Case Chart3DOptions.Subtle3D
                        IntEdgeIntensity = 2
                    Case Chart3DOptions.Obvious3D
                        IntEdgeIntensity = 3
                End Select


                Dim BorderStyleValue As String
                ' Comparing the nullable setting with True yields Nothing when it is unset,
                ' which If treats as False, so borders are off by default.
                If ReportRow.ChartShowBorders = True Then
                    BorderStyleValue = "Solid"
                Else
                    BorderStyleValue = "None"
                End If

                WriteBackFrameSection_StyleElement(GaugeWriter:=GaugeWriter _
                                                    , BorderColourValue:=String.Empty _
                                                    , BorderStyleValue:=BorderStyleValue _
                                                    , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(MarkerColourValue) _
                                                    , BackgroundGradientTypeValues:="None" _
                                                    , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(MarkerColourValue) _
                                                    , BackgroundHatchTypeValue:="None" _
                                                    , ShadowOffsetValue:=IntEdgeIntensity)

                ''
                ' Gauge values
                ''
                WriteGaugesSection_GaugeScales_GaugePointers_GaugeInputValue(GaugeWriter, DataFieldExpression)

                ''
                ' Point Images
                ''
                'Expression that describes the image that points to the scale. 
                WriteGaugesSection_GaugeScales_GaugePointers_PointImages(GaugeWriter)


                'Numeric expression that describes the offset to use for a radial gauge marker, bar. A value of 100 is equivalent to the radius of the gauge.
                .WriteElementString("MarkerLength", "25")
                'Enumeration of the Marker type. Ex. Wedge
                .WriteElementString("MarkerStyle", "Wedge")
                'The position of the thermometer bulb relative to the scale. Values are: Inside, Outside, Cross.
                .WriteElementString("Placement", "Cross")

                'The width is proportional to the width of the bar on the scale - 15 is a constant 
                'except for bar pointers where that is overriden with 11
                .WriteElementString("Width", pointerWidth.ToString)
                ''
                ' end POINTER ELEMENT
                ''
                .WriteEndElement()

            Next

            'GaugePointer
            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugePointers_PointImages(ByVal GaugeWriter As System.Xml.XmlWriter)

        With GaugeWriter
            'Expression that describes the image that points to the scale. 
            .WriteStartElement("PointerImage")

            'Numeric expression that represents the horizontal offset of the image. If not specified, default is to center the image horizontally.
            'Absolute Units:
            'Centimeters: cm 
            'Millimeters: mm
            .WriteElementString("OffsetX", "0cm")
            'Numeric expression that represents the vertical offset of the image. If not specified, default is to center the image vertically.
            'Absolute Units:
            '    Centimeters: cm 
            '    Millimeters: mm
            .WriteElementString("OffsetY", "0cm")
            'Expression that determines the format of the body of the image.
            'The image can be specified as :
            'Embedded: The image is embedded in the report definition. 
            'External: The image is an external file. The Value is specified as a URI to the image. 
            'Database: The image is in a database. The Value is specified as a column name.
            .WriteElementString("Source", "External")
            'Expression that represents the name of the embedded image or a URI for an external image.
            .WriteElementString("Value", "")

            .WriteEndElement()
        End With
    End Sub

    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugePointers_GaugeInputValue(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                                          ByVal DataFieldExpression As String)
        'the data values output to the pointer itself

        With GaugeWriter
            'Queries the latest value of the gauge pointer. Each data point in the pointer increases the frequency by one.
            'GaugeInputValue Type is gaugeInputValue.
            .WriteStartElement("GaugeInputValue")
            'Numeric expression that determines the current frequency for the pointer.
            .WriteElementString("Value", DataFieldExpression)
            'Numeric expression that multiplies the result of the Value expression.
            .WriteElementString("Multiplier", "1")
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' The cap colour follows the gauge frame colour, LightGray by default. Obvious 3D gets a
    ''' diagonal gradient to a darker end colour plus reflection; other settings get a flat
    ''' fill.
    ''' </summary>
    Protected Overridable Sub WriteGaugesSection_GaugeScales_GaugePointers_PointerCap(ByVal GaugeWriter As System.Xml.XmlWriter,
                                                                                      ByVal DataFieldExpression As String)
        'the cap at the centre of the pointer

        With GaugeWriter
            .WriteStartElement("PointerCap")

            .WriteStartElement("Style")
            Dim CapStyle As String

            Dim PointerColourValue = Color.LightGray.ToArgb
            If ReportRow.GaugeFrameColour IsNot Nothing Then PointerColourValue = ReportRow.GaugeFrameColour.Value

            Dim PointerEndColour = CCCHSLColour.ModifyBrightness(Color.FromArgb(PointerColourValue), 0.7).ToArgb
            If ReportRow.Chart3DOptions.GetValueOrDefault = Chart3DOptions.Obvious3D Then
                CapStyle = "RoundedWithWideIndentation"

                WriteBackgroundElement_SubElements( _
                            GaugeWriter:=GaugeWriter _
                           , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(PointerColourValue) _
                           , BackgroundGradientTypeValues:="DiagonalLeft" _
                           , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(PointerEndColour) _
                           , BackgroundHatchTypeValue:="None")
            Else
                CapStyle = "RoundedDark"

                WriteBackgroundElement_SubElements( _
                            GaugeWriter:=GaugeWriter _
                           , BackgroundColourValue:=CCCRDLLibrary.FormatColourForRDL(PointerColourValue) _
                           , BackgroundGradientTypeValues:="None" _
                           , BackgroundGradientEndColourValue:=CCCRDLLibrary.FormatColourForRDL(PointerColourValue) _
                           , BackgroundHatchTypeValue:="None")
            End If

            .WriteEndElement()
            'Style of the needle extension located at the center of a radial gauge. Values are: DarkDoted, RoundedDark, RoundedDarkDot, RoundedDarkWithBoss, WithWideIndentation. 
            .WriteElementString("CapStyle", CapStyle)
            'Boolean expression that specifies whether the gauge pointer cap is visible.
            .WriteElementString("OnTop", "true")
            'Boolean expression that specifies whether gauge axes show reflection.
            If ReportRow.Chart3DOptions.GetValueOrDefault = Chart3DOptions.Obvious3D Then
                .WriteElementString("Reflection", "true")
            End If
            'Numeric expression that describes the width of the gauge pointer needle.
            .WriteElementString("Width", "33")
            .WriteEndElement()

        End With
    End Sub
#End Region

#Region "Gauge Labels Section and Content"

    ''' <summary>
    ''' Labels are only written when the legend or axis labels are enabled: the legend adds
    ''' captions and axis labels add values. Indicator columns get a label for the main column
    ''' only.
    ''' </summary>
    Protected Overridable Sub WriteGaugeLabelsSection(ByVal GaugeWriter As System.Xml.XmlWriter, ByVal MainGaugeColumns As List(Of FENSALIXGaugeColumn))

        'the collection of labels for the gauges - some formatted in style, some bound to the report values
        'runs only if labels or legend
        If ReportRow.ChartShowLegend = True OrElse
            ReportRow.ChartShowAxisLabels = True Then

            With GaugeWriter
                .WriteStartElement("GaugeLabels")

                For Each MainGaugeColumn In MainGaugeColumns
                    Dim ViewColumn = MainGaugeColumn.ViewColumn
                    Dim ReportColumn = MainGaugeColumn.ReportColumn
                    'write the label for the gauge first of all
                    WriteGaugeLabelsForGauge(GaugeWriter, MainGaugeColumn, MainGaugeColumn)

                    If GetChartColumnGaugeType(MainGaugeColumn) <> ChartColumnGaugeType.Indicator Then
                        For Each AdditionalGaugeScale In MainGaugeColumn.AdditionalGaugeScales
                            WriteGaugeLabelsForGauge(GaugeWriter, AdditionalGaugeScale, MainGaugeColumn)

                        Next
                    End If
                Next

                .WriteEndElement()
            End With

        End If

    End Sub

    ''' <summary>
    ''' Doubles every quote so the text can sit inside a quoted RDL string literal; Say "Hi"
    ''' becomes Say ""Hi"". Nothing and "" are returned unchanged.
    ''' </summary>
    Private Function SanitizeStringForRDLValue(Value As String) As String
        If Len(Value) = 0 Then
            Return Value
        Else
            Return Value.Replace("""", """""")
        End If
    End Function

    ''' <summary>
    ''' Builds a label expression from an optional caption literal and an optional value
    ''' expression. Example: caption Sales with SUM(Fields!Amount.Value) gives ="Sales" &amp; "
    ''' " &amp; SUM(Fields!Amount.Value). When both are empty the result is "" with no "=",
    ''' which callers use to skip the label.
    ''' </summary>
    Private Function GetGaugeLabelText(ByVal DataCaption As String, ByVal ValueExpression As String) As String

        Dim ExpressionStringBuilder As New System.Text.StringBuilder()

        ' Trim runs after sanitizing, so a caption of only spaces counts as no caption. This
        ' includes the " " callers build when caption and multiplier are both empty.
        ExpressionStringBuilder.Append(Trim(SanitizeStringForRDLValue(DataCaption)))
        If ExpressionStringBuilder.Length > 0 Then
            ExpressionStringBuilder.Insert(0, """").Append("""")
        End If
        If Len(ValueExpression) > 0 Then
            If ExpressionStringBuilder.Length > 0 Then
                ExpressionStringBuilder.Append(" & "" "" & ")
            End If
            ExpressionStringBuilder.Append(ValueExpression)
        End If
        If ExpressionStringBuilder.Length > 0 Then
            ExpressionStringBuilder.Insert(0, "=")
        End If

        Return ExpressionStringBuilder.ToString

    End Function

    ''' <summary>
    ''' Writes the labels of one gauge column. ParentGauge is the main column, and every label
    ''' is attached to the main gauge. A scale at the same radius or position as the parent's
    ''' adds no label of its own, so only the parent's label describes a shared scale.
    ''' </summary>
    Protected Overridable Sub WriteGaugeLabelsForGauge(ByVal GaugeWriter As System.Xml.XmlWriter, ByVal GaugeColumn As FENSALIXGaugeColumn, ByVal ParentGauge As FENSALIXGaugeColumn)
        Dim ReportColumn = GaugeColumn.ReportColumn

        Dim ParentCollectionItemName As String
        ' The parent reference must match the names actually written. Indicators use
        ' "StateIndicators.Indicator_{N}" without a suffix; gauges use
        ' "{Type}Gauges.{Type}Gauge{N}" with the suffix.
        If GetChartColumnGaugeType(GaugeColumn) = ChartColumnGaugeType.Indicator Then
            ParentCollectionItemName = String.Format("StateIndicators.Indicator_{0}", ParentGauge.GaugeNumber)
        Else
            ParentCollectionItemName = String.Format("{0}Gauges.{0}Gauge{1}", GaugeType(GaugeColumn), ParentGauge.GaugeNumber.ToString & GetRDLSuffix())
        End If

        'the caption value is used for the gauges that have text, and so are 
        'declared once only - for the parent gauge, regardless if linear or 
        'radial.  
        Dim CaptionLabelText As String = ""
        If ReportRow.ChartShowLegend = True Then
            CaptionLabelText = ReportColumn.ChartCaption
            If Len(CaptionLabelText) = 0 Then CaptionLabelText = ReportColumn.Caption
        End If

        Dim ScaleMultiplierLabelText As String = ""
        Dim ScaleMultiplierValue = ReportColumn.GaugeMultiplyScaleLabelsBy.GetValueOrDefault
        ' An unset multiplier reads as 0 and gives no "x" text.
        If ScaleMultiplierValue = 0D Then
            ScaleMultiplierLabelText = ""
        Else
            ScaleMultiplierLabelText = String.Format("x {0}", ScaleMultiplierValue)
        End If

        Dim GaugeValueExpression As String = ""
        If ReportRow.ChartShowAxisLabels = True Then
            GaugeValueExpression = GetColumnDataExpression(GaugeColumn, True)

            If Len(GaugeValueExpression) > 0 Then

                'GET A FORMAT STRING AND CLEAN IT IF REQUIRED FOR THE PURPOSE AT HAND
                'THIS DOESN'T INCLUDE RESET TO SUBTOTAL BECAUSE THE GAUGES ARE SUPPOSED
                'TO HAVE THE SUBTOTAL AS A FINAL ELEMENT BY DESIGN AND EXCLUDE ANY COLUMNS
                'CONTAINING SUBTOTALS. 
                Dim ValueExpressionFormat As String = FENSALIXFieldLibrary.GetFormat( _
                                        ReportColumn)

                ' For such columns the format is dropped, but the raw expression is still
                ' shown.
                If ShouldformatBeRemovedFromColumn(ReportColumn, True) = True Then
                    'zero out the string but still keep the expression in order to obtain 
                    'a column total
                    ValueExpressionFormat = Nothing
                End If

                'use the format expression for the single value
                If Len(ValueExpressionFormat) > 0 Then
                    ' Example with format N0:
                    ' String.Format("{0:N0}",SUM(Fields!Amount.Value)). The IIF below then
                    ' shows an empty string instead of the formatted value when the result is
                    ' Nothing.
                    GaugeValueExpression = "String.Format(""{0:" & ValueExpressionFormat & "}""," & GaugeValueExpression & ")"
                End If

                'If no data in the cell don't display blanks 
                'or process as zero.
                GaugeValueExpression = "IIF(IsNothing(" & GaugeValueExpression & "),""""," & GaugeValueExpression & ")"
            End If
        End If

        ' Same colour precedence as for the pointers, so a label matches its pointer.
        Dim Colour As Integer = Color.Black.ToArgb
        If ReportColumn.ChartColour IsNot Nothing Then
            Colour = ReportColumn.ChartColour.Value
        ElseIf ReportColumn.LabelFontColour IsNot Nothing Then
            Colour = ReportColumn.LabelFontColour.Value
        End If

        ' RadiusOrPosition was set while the scales were written. Indicator columns never get
        ' one, so they use the default of 50 below.
        Dim Radius = GaugeColumn.RadiusOrPosition
        Dim GaugeOffsetY = GaugeColumn.ReportColumn.GaugeOffsetY.GetValueOrDefault
        'don't output for additional scales that share the scale of the parent gauge
        If GaugeColumn Is ParentGauge OrElse
            GaugeColumn.RadiusOrPosition.GetValueOrDefault <> ParentGauge.RadiusOrPosition.GetValueOrDefault Then

            If CCCRDLLibrary.IsRadialGauge(Me.ReportRow, ReportColumn) Then
                If Radius Is Nothing Then Radius = 36
                Dim GaugeTopPosition As Integer = 50
                ' Label height and spacing scale with the radius relative to the default of
                ' 36. Example at radius 36: height 5, spacing 4, and a first top of 50 + 36 -
                ' CInt(7.5) = 78 (CInt rounds 7.5 to the even 8), so lines sit at 78, 82 and
                ' 86. At radius 26: height 4, spacing 3.2, and lines at 70, 73 and 76.
                ' GaugeOffsetY is added to all of them.
                Dim Height As Integer = CInt(5 * (Radius.Value / 36))
                Dim dblVerticalSpacing As Double = Height * 0.8
                'The intent is to have the labels below the centre of the radial gauge
                GaugeTopPosition = GaugeTopPosition + Radius.Value - CInt(Height * 1.5) + GaugeOffsetY

                'write the captions, scale, and column header entries first of all
                Dim currentTop As Integer = 0
                ' Lines stack in a fixed order: caption, multiplier, value. A missing line
                ' leaves no gap, because currentTop only advances after a line is written.
                If Len(CaptionLabelText) > 0 Then
                    'write the caption above the scalemultiplier subscript for multiples (if there)
                    WriteGaugeLabel(GaugeWriter _
                                            , Colour _
                                            , GaugeColumn.GaugeNumber.ToString _
                                            , GetGaugeLabelText(CaptionLabelText, Nothing) _
                                            , CDec(GaugeTopPosition + CInt(currentTop * dblVerticalSpacing)) _
                                            , 0 _
                                            , CDec(Height) _
                                            , 100 _
                                            , 0 _
                                            , ParentCollectionItemName)
                    currentTop += 1
                End If

                ' The "a" and "b" suffixes keep the three label names of one gauge distinct.
                If Len(ScaleMultiplierLabelText) > 0 Then
                    'write the scalemultiplier subscript further below
                    'NOTE: the a suffix is used for the scale multiplier and the b suffix for the value
                    WriteGaugeLabel(GaugeWriter _
                                            , Colour _
                                            , GaugeColumn.GaugeNumber.ToString & "a" _
                                            , GetGaugeLabelText(ScaleMultiplierLabelText, Nothing) _
                                            , CDec(GaugeTopPosition + CInt(currentTop * dblVerticalSpacing)) _
                                            , 0 _
                                            , CDec(Height) _
                                            , 100 _
                                            , 0 _
                                            , ParentCollectionItemName)
                    currentTop += 1
                End If

                If Len(GaugeValueExpression) > 0 Then
                    'write the gauge value below its subscript multiplier
                    WriteGaugeLabel(GaugeWriter _
                                            , Colour _
                                            , GaugeColumn.GaugeNumber.ToString & "b" _
                                            , GetGaugeLabelText(Nothing, GaugeValueExpression) _
                                            , CDec(GaugeTopPosition + CInt(currentTop * dblVerticalSpacing)) _
                                            , 0 _
                                            , CDec(Height) _
                                            , 100 _
                                            , 0 _
                                            , ParentCollectionItemName)
                    currentTop += 1
                End If

            ElseIf CCCRDLLibrary.IsLinearGauge(Me.ReportRow, ReportColumn) Then
                If Radius Is Nothing Then Radius = 50

                ' On linear gauges the caption, multiplier and value share one label.
                Dim LabelText As String = GetGaugeLabelText(CaptionLabelText & " " & ScaleMultiplierLabelText, GaugeValueExpression)
                'only make expressions if there is something there.
                If Len(LabelText) > 0 Then

                    Dim angle As Integer
                    Dim left As Integer

                    Dim top As Integer
                    Dim height As Integer
                    Dim width As Integer


                    Dim gaugeAspectRatio = ParentGauge.ReportColumn.GaugeAspectRatio
                    ' An unset aspect ratio counts as 4, i.e. a wide gauge.
                    If gaugeAspectRatio Is Nothing Then gaugeAspectRatio = 4
                    If gaugeAspectRatio >= 1 Then
                        'squat gauge with label on right
                        angle = 0
                        ' Wide gauges (ratio 1 or more) get a horizontal label offset 10 past
                        ' the scale position, e.g. 62 for position 52. Tall gauges get a label
                        ' rotated 270 degrees with an offset of position + 10 - 25, e.g. 37.
                        left = Radius.Value + 10
                        top = 0
                        height = 13
                        width = 100

                    Else
                        'Tall gauge with label on top
                        angle = 270
                        left = 50
                        top = Radius.Value + 10 - 25
                        height = 5
                        width = 100

                    End If


                    WriteGaugeLabel(GaugeWriter _
                                    , Colour _
                                    , GaugeColumn.GaugeNumber.ToString _
                                    , LabelText _
                                    , left _
                                    , top _
                                    , height _
                                    , width _
                                    , angle _
                                    , ParentCollectionItemName)

                End If

            Else
                'indicator icon based gauge - both linear and radial are the same top values
                If Radius Is Nothing Then Radius = 50

                Dim LabelText As String = GetGaugeLabelText(CaptionLabelText & " " & ScaleMultiplierLabelText, GaugeValueExpression)
                'only make expressions if there is something there.
                If Len(LabelText) > 0 Then
                    Dim angle As Integer = 0
                    ' Indicator labels sit 15 past the default offset of 50, at 65.
                    Dim left As Integer = Radius.Value + 15
                    Dim top As Integer = 0
                    Dim height As Integer = 13
                    Dim width As Integer = 100

                    WriteGaugeLabel(GaugeWriter _
                                    , Colour _
                                    , GaugeColumn.GaugeNumber.ToString _
                                    , LabelText _
                                    , left _
                                    , top _
                                    , height _
                                    , width _
                                    , angle _
                                    , ParentCollectionItemName)

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes one GaugeLabel. TextColour must have a value; every caller passes one. Names are
    ''' "GaugeLabel" + LabelUniqueName + suffix, so LabelUniqueName must be unique within the
    ''' panel.
    ''' </summary>
    Protected Overridable Sub WriteGaugeLabel(ByVal GaugeWriter As System.Xml.XmlWriter _
                                              , ByVal TextColour As System.Nullable(Of Integer) _
                                              , ByVal LabelUniqueName As String _
                                              , ByVal Text As String _
                                              , ByVal Top As Decimal _
                                              , ByVal Left As Decimal _
                                              , ByVal Height As Decimal _
                                              , ByVal Width As Decimal _
                                              , ByVal Angle As Integer _
                                              , ByVal ParentItem As String)
        With GaugeWriter
            'shows text of the labels based on columns of the report 

            .WriteStartElement("GaugeLabel")
            .WriteAttributeString("Name", Nothing, "GaugeLabel" & LabelUniqueName & GetRDLSuffix)

            .WriteElementString("Text", Text)

            'with a configured label font size the label keeps that size, otherwise it is fitted
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(Me.LoadInDashboard) AndAlso
            CCCRDLFeatures.DefaultGaugeLabelFontSize IsNot Nothing Then
                ' A configured label font size is kept fixed. Without one, the label text is
                ' auto-fitted to its box.
                .WriteElementString("ResizeMode", "None")
            Else
                .WriteElementString("ResizeMode", "AutoFit")
            End If

            'Numeric expression that specifies the offset shading of the text shadow in points.
            .WriteElementString("TextShadowOffset", CCCRDLLibrary.FormatFontSizeForRDL(0))
            ''
            ' Style
            ''
            .WriteStartElement("Style")
            ' The font family is only written when feature settings apply. Otherwise none is
            ' given.
            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(Me.LoadInDashboard) Then
                'Expression that describes the name of font.
                .WriteElementString("FontFamily", CCCRDLLibrary.GetFontFamilyName(Me.LoadInDashboard))
            End If
            'Expression that describes the point size of the font.
            'Use actual size - there is no scaling - no matter what the size of the renderer.
            'i.e. if it is 2pt it stays at 2pt on different renderers, not bigger or smaller

            If CCCRDLFeatures.ShouldUseRDLFeatureSettings(Me.LoadInDashboard) AndAlso
                CCCRDLFeatures.DefaultGaugeLabelFontSize IsNot Nothing Then
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(CCCRDLFeatures.DefaultGaugeLabelFontSize.Value))
            Else
                .WriteElementString("FontSize", CCCRDLLibrary.FormatFontSizeForRDL(12))
            End If

            'Uses standard style substructure
            .WriteStartElement("Border")
            'Numeric expression that describes the style of the border.
            .WriteElementString("Style", "None")
            .WriteEndElement()
            ' End of border


            'make the background transparent
            'Numeric expression that describes the background colour of the label.
            .WriteElementString("BackgroundColor", "#00ffffff")
            'Numeric expression that specifies the type of background gradient used for the text box.
            .WriteElementString("BackgroundGradientType", "None")
            'Numeric expression that specifies the second color to use in a background gradient.
            .WriteElementString("BackgroundGradientEndColor", "#00ffffff")

            'Numeric expression that describes the alignment of the text.
            .WriteElementString("TextAlign", "Center")
            'How the text is aligned.
            .WriteElementString("VerticalAlign", "Middle")

            'Numeric expression that describes the typographic color of the text.
            .WriteElementString("Color", CCCRDLLibrary.FormatColourForRDL(TextColour.Value))

            'Numeric expression that describes the offset shading of the text shadow in points.
            .WriteElementString("ShadowOffset", CCCRDLLibrary.FormatFontSizeForRDL(0))
            'end of style section
            .WriteEndElement()

            'Numeric expression that describes the angle of rotation.
            .WriteElementString("Angle", Angle.ToString)

            .WriteElementString("Top", Top.ToString)
            .WriteElementString("Height", Height.ToString)
            .WriteElementString("Left", Left.ToString)
            .WriteElementString("Width", Width.ToString)

            If Len(ParentItem) > 0 Then
                .WriteElementString("ParentItem", ParentItem)
            End If

            'end of gauge label section
            .WriteEndElement()
        End With
    End Sub

#End Region
#End Region

#End Region

End Class
