<Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseCCC_Report_ColumnDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Report_ColumnRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    Private columnAutoAdjustFieldWidth As CCCDataColumn

    Private columnCanAdjustFieldWidth As CCCDataColumn

    Private columnCaption As CCCDataColumn

    Private columnChartAggregationCustomExpressionText As CCCDataColumn

    Private columnChartAggregationTypeID As CCCDataColumn

    Private columnChartCaption As CCCDataColumn

    Private columnChartColour As CCCDataColumn

    Private columnChartColumnGaugeTypeID As CCCDataColumn

    Private columnChartDataMarkerTypeID As CCCDataColumn

    Private columnChartDisplayAsSeriesGroup As CCCDataColumn

    Private columnChartShowDataAsLine As CCCDataColumn

    Private columnChartShowPieLabelAsPercentage As CCCDataColumn

    Private columnCodeDataType As CCCDataColumn

    Private columnColumnAggregationTypeID As CCCDataColumn

    Private columnColumnExpressionText As CCCDataColumn

    Private columnColumnExpressionType As CCCDataColumn

    Private columnColumnTotalAggregationCustomExpressionText As CCCDataColumn

    Private columnColumnTotalAggregationTypeID As CCCDataColumn

    Private columnColumnTotalSameAsTextFieldFormat As CCCDataColumn

    Private columnCopyFormatToNextColumns As CCCDataColumn

    Private columnDenominatorColumnAggregationTypeID As CCCDataColumn

    Private columnDenominatorColumnExpressionText As CCCDataColumn

    Private columnFieldWidth As CCCDataColumn

    Private columnGaugeArrangement As CCCDataColumn

    Private columnGaugeAspectRatio As CCCDataColumn

    Private columnGaugeFrameShapeID As CCCDataColumn

    Private columnGaugeMargin As CCCDataColumn

    Private columnGaugeMultiplyScaleLabelsBy As CCCDataColumn

    Private columnGaugeOffsetY As CCCDataColumn

    Private columnGaugePointerType As CCCDataColumn

    Private columnGaugeRadius As CCCDataColumn

    Private columnGaugeStartAngle As CCCDataColumn

    Private columnGaugeSweepAngle As CCCDataColumn

    Private columnImageDisplay As CCCDataColumn

    Private columnImageHeight As CCCDataColumn

    Private columnImageMIMEType As CCCDataColumn

    Private columnIncludeInChartByDefault As CCCDataColumn

    Private columnIsFixed As CCCDataColumn

    Private columnIsHidden As CCCDataColumn

    Private columnLabelAlignID As CCCDataColumn

    Private columnLabelBackColour As CCCDataColumn

    Private columnLabelFontColour As CCCDataColumn

    Private columnLabelFontName As CCCDataColumn

    Private columnLabelFontSize As CCCDataColumn

    Private columnLabelIsBold As CCCDataColumn

    Private columnLabelIsItalic As CCCDataColumn

    Private columnLabelIsUnderline As CCCDataColumn

    Private columnLabelOrientationID As CCCDataColumn

    Private columnLabelSameAsText As CCCDataColumn

    Private columnLabelWidth As CCCDataColumn

    Private columnLastModifiedDate As CCCDataColumn

    Private columnLinkExpression As CCCDataColumn

    Private columnMatrixAggregationTypeID As CCCDataColumn

    Private columnMatrixColumnTypeOrder As CCCDataColumn

    Private columnReportAllocatedSubReportID As CCCDataColumn

    Private columnReportColumnExpressionText As CCCDataColumn

    Private columnReportColumnExpressionTextChart As CCCDataColumn

    Private columnReportColumnID As CCCDataColumn

    Private columnReportColumnOrder As CCCDataColumn

    Private columnReportHeadingLevel As CCCDataColumn

    Private columnReportID As CCCDataColumn

    Private columnReportNavigationID As CCCDataColumn

    Private columnScaleRange1Colour As CCCDataColumn

    Private columnScaleRange1EndValue As CCCDataColumn

    Private columnScaleRange1StartValue As CCCDataColumn

    Private columnScaleRange2Colour As CCCDataColumn

    Private columnScaleRange2EndValue As CCCDataColumn

    Private columnScaleRange2StartValue As CCCDataColumn

    Private columnScaleRange3Colour As CCCDataColumn

    Private columnScaleRange3EndValue As CCCDataColumn

    Private columnScaleRange3StartValue As CCCDataColumn

    Private columnScaleRangeMaximumValue As CCCDataColumn

    Private columnScaleRangeMinimumValue As CCCDataColumn

    Private columnShortCaption As CCCDataColumn

    Private columnShowByDefault As CCCDataColumn

    Private columnTextAlignID As CCCDataColumn

    Private columnTextBackColour As CCCDataColumn

    Private columnTextCaseID As CCCDataColumn

    Private columnTextFieldColumnTotalsFormat As CCCDataColumn

    Private columnTextFieldFormat As CCCDataColumn

    Private columnTextFontColour As CCCDataColumn

    Private columnTextFontName As CCCDataColumn

    Private columnTextFontSize As CCCDataColumn

    Private columnTextIsBold As CCCDataColumn

    Private columnTextIsItalic As CCCDataColumn

    Private columnTextIsUnderline As CCCDataColumn

    Private columnTreatDivideByZeroAs0 As CCCDataColumn

    Private columnValueShowAs As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Report_Column")
        Me.InitClass()
    End Sub


    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("31131c6f-60ed-4259-bd2b-6149d06c5461")
        End Get
    End Property


    Public ReadOnly Property AutoAdjustFieldWidthColumn() As CCCDataColumn
        Get
            Return Me.columnAutoAdjustFieldWidth
        End Get
    End Property


    Public ReadOnly Property CanAdjustFieldWidthColumn() As CCCDataColumn
        Get
            Return Me.columnCanAdjustFieldWidth
        End Get
    End Property


    Public ReadOnly Property CaptionColumn() As CCCDataColumn
        Get
            Return Me.columnCaption
        End Get
    End Property


    Public ReadOnly Property ChartAggregationCustomExpressionTextColumn() As CCCDataColumn
        Get
            If (Me.columnChartAggregationCustomExpressionText Is Nothing) OrElse (Not (Me.columnChartAggregationCustomExpressionText.Table Is Me)) Then
                Me.columnChartAggregationCustomExpressionText = Me.FindColumn("ChartAggregationCustomExpressionText", True)
            End If
            Return Me.columnChartAggregationCustomExpressionText
        End Get
    End Property


    Public ReadOnly Property ChartAggregationTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnChartAggregationTypeID Is Nothing) OrElse (Not (Me.columnChartAggregationTypeID.Table Is Me)) Then
                Me.columnChartAggregationTypeID = Me.FindColumn("ChartAggregationTypeID", True)
            End If
            Return Me.columnChartAggregationTypeID
        End Get
    End Property


    Public ReadOnly Property ChartCaptionColumn() As CCCDataColumn
        Get
            If (Me.columnChartCaption Is Nothing) OrElse (Not (Me.columnChartCaption.Table Is Me)) Then
                Me.columnChartCaption = Me.FindColumn("ChartCaption", True)
            End If
            Return Me.columnChartCaption
        End Get
    End Property


    Public ReadOnly Property ChartColourColumn() As CCCDataColumn
        Get
            If (Me.columnChartColour Is Nothing) OrElse (Not (Me.columnChartColour.Table Is Me)) Then
                Me.columnChartColour = Me.FindColumn("ChartColour", True)
            End If
            Return Me.columnChartColour
        End Get
    End Property


    Public ReadOnly Property ChartColumnGaugeTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnChartColumnGaugeTypeID Is Nothing) OrElse (Not (Me.columnChartColumnGaugeTypeID.Table Is Me)) Then
                Me.columnChartColumnGaugeTypeID = Me.FindColumn("ChartColumnGaugeTypeID", True)
            End If
            Return Me.columnChartColumnGaugeTypeID
        End Get
    End Property


    Public ReadOnly Property ChartDataMarkerTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnChartDataMarkerTypeID Is Nothing) OrElse (Not (Me.columnChartDataMarkerTypeID.Table Is Me)) Then
                Me.columnChartDataMarkerTypeID = Me.FindColumn("ChartDataMarkerTypeID", True)
            End If
            Return Me.columnChartDataMarkerTypeID
        End Get
    End Property


    Public ReadOnly Property ChartDisplayAsSeriesGroupColumn() As CCCDataColumn
        Get
            Return Me.columnChartDisplayAsSeriesGroup
        End Get
    End Property


    Public ReadOnly Property ChartShowDataAsLineColumn() As CCCDataColumn
        Get
            Return Me.columnChartShowDataAsLine
        End Get
    End Property


    Public ReadOnly Property ChartShowPieLabelAsPercentageColumn() As CCCDataColumn
        Get
            If (Me.columnChartShowPieLabelAsPercentage Is Nothing) OrElse (Not (Me.columnChartShowPieLabelAsPercentage.Table Is Me)) Then
                Me.columnChartShowPieLabelAsPercentage = Me.FindColumn("ChartShowPieLabelAsPercentage", True)
            End If
            Return Me.columnChartShowPieLabelAsPercentage
        End Get
    End Property


    Public ReadOnly Property CodeDataTypeColumn() As CCCDataColumn
        Get
            If (Me.columnCodeDataType Is Nothing) OrElse (Not (Me.columnCodeDataType.Table Is Me)) Then
                Me.columnCodeDataType = Me.FindColumn("CodeDataType", True)
            End If
            Return Me.columnCodeDataType
        End Get
    End Property


    Public ReadOnly Property ColumnAggregationTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnColumnAggregationTypeID Is Nothing) OrElse (Not (Me.columnColumnAggregationTypeID.Table Is Me)) Then
                Me.columnColumnAggregationTypeID = Me.FindColumn("ColumnAggregationTypeID", True)
            End If
            Return Me.columnColumnAggregationTypeID
        End Get
    End Property


    Public ReadOnly Property ColumnExpressionTextColumn() As CCCDataColumn
        Get
            If (Me.columnColumnExpressionText Is Nothing) OrElse (Not (Me.columnColumnExpressionText.Table Is Me)) Then
                Me.columnColumnExpressionText = Me.FindColumn("ColumnExpressionText", True)
            End If
            Return Me.columnColumnExpressionText
        End Get
    End Property


    Public ReadOnly Property ColumnExpressionTypeColumn() As CCCDataColumn
        Get
            If (Me.columnColumnExpressionType Is Nothing) OrElse (Not (Me.columnColumnExpressionType.Table Is Me)) Then
                Me.columnColumnExpressionType = Me.FindColumn("ColumnExpressionType", True)
            End If
            Return Me.columnColumnExpressionType
        End Get
    End Property


    Public ReadOnly Property ColumnTotalAggregationCustomExpressionTextColumn() As CCCDataColumn
        Get
            If (Me.columnColumnTotalAggregationCustomExpressionText Is Nothing) OrElse (Not (Me.columnColumnTotalAggregationCustomExpressionText.Table Is Me)) Then
                Me.columnColumnTotalAggregationCustomExpressionText = Me.FindColumn("ColumnTotalAggregationCustomExpressionText", True)
            End If
            Return Me.columnColumnTotalAggregationCustomExpressionText
        End Get
    End Property


    Public ReadOnly Property ColumnTotalAggregationTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnColumnTotalAggregationTypeID Is Nothing) OrElse (Not (Me.columnColumnTotalAggregationTypeID.Table Is Me)) Then
                Me.columnColumnTotalAggregationTypeID = Me.FindColumn("ColumnTotalAggregationTypeID", True)
            End If
            Return Me.columnColumnTotalAggregationTypeID
        End Get
    End Property


    Public ReadOnly Property ColumnTotalSameAsTextFieldFormatColumn() As CCCDataColumn
        Get
            Return Me.columnColumnTotalSameAsTextFieldFormat
        End Get
    End Property


    Public ReadOnly Property CopyFormatToNextColumnsColumn() As CCCDataColumn
        Get
            Return Me.columnCopyFormatToNextColumns
        End Get
    End Property


    Public ReadOnly Property DenominatorColumnAggregationTypeIDColumn() As CCCDataColumn
        Get
            If (Me.columnDenominatorColumnAggregationTypeID Is Nothing) OrElse (Not (Me.columnDenominatorColumnAggregationTypeID.Table Is Me)) Then
                Me.columnDenominatorColumnAggregationTypeID = Me.FindColumn("DenominatorColumnAggregationTypeID", True)
            End If
            Return Me.columnDenominatorColumnAggregationTypeID
        End Get
    End Property


    Public ReadOnly Property DenominatorColumnExpressionTextColumn() As CCCDataColumn
        Get
            If (Me.columnDenominatorColumnExpressionText Is Nothing) OrElse (Not (Me.columnDenominatorColumnExpressionText.Table Is Me)) Then
                Me.columnDenominatorColumnExpressionText = Me.FindColumn("DenominatorColumnExpressionText", True)
            End If
            Return Me.columnDenominatorColumnExpressionText
        End Get
    End Property


    Public ReadOnly Property FieldWidthColumn() As CCCDataColumn
        Get
            If (Me.columnFieldWidth Is Nothing) OrElse (Not (Me.columnFieldWidth.Table Is Me)) Then
                Me.columnFieldWidth = Me.FindColumn("FieldWidth", True)
            End If
            Return Me.columnFieldWidth
        End Get
    End Property


    Public ReadOnly Property GaugeArrangementColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeArrangement Is Nothing) OrElse (Not (Me.columnGaugeArrangement.Table Is Me)) Then
                Me.columnGaugeArrangement = Me.FindColumn("GaugeArrangement", True)
            End If
            Return Me.columnGaugeArrangement
        End Get
    End Property


    Public ReadOnly Property GaugeAspectRatioColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeAspectRatio Is Nothing) OrElse (Not (Me.columnGaugeAspectRatio.Table Is Me)) Then
                Me.columnGaugeAspectRatio = Me.FindColumn("GaugeAspectRatio", True)
            End If
            Return Me.columnGaugeAspectRatio
        End Get
    End Property


    Public ReadOnly Property GaugeFrameShapeIDColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeFrameShapeID Is Nothing) OrElse (Not (Me.columnGaugeFrameShapeID.Table Is Me)) Then
                Me.columnGaugeFrameShapeID = Me.FindColumn("GaugeFrameShapeID", True)
            End If
            Return Me.columnGaugeFrameShapeID
        End Get
    End Property


    Public ReadOnly Property GaugeMarginColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeMargin Is Nothing) OrElse (Not (Me.columnGaugeMargin.Table Is Me)) Then
                Me.columnGaugeMargin = Me.FindColumn("GaugeMargin", True)
            End If
            Return Me.columnGaugeMargin
        End Get
    End Property


    Public ReadOnly Property GaugeMultiplyScaleLabelsByColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeMultiplyScaleLabelsBy Is Nothing) OrElse (Not (Me.columnGaugeMultiplyScaleLabelsBy.Table Is Me)) Then
                Me.columnGaugeMultiplyScaleLabelsBy = Me.FindColumn("GaugeMultiplyScaleLabelsBy", True)
            End If
            Return Me.columnGaugeMultiplyScaleLabelsBy
        End Get
    End Property


    Public ReadOnly Property GaugeOffsetYColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeOffsetY Is Nothing) OrElse (Not (Me.columnGaugeOffsetY.Table Is Me)) Then
                Me.columnGaugeOffsetY = Me.FindColumn("GaugeOffsetY", True)
            End If
            Return Me.columnGaugeOffsetY
        End Get
    End Property


    Public ReadOnly Property GaugePointerTypeColumn() As CCCDataColumn
        Get
            If (Me.columnGaugePointerType Is Nothing) OrElse (Not (Me.columnGaugePointerType.Table Is Me)) Then
                Me.columnGaugePointerType = Me.FindColumn("GaugePointerType", True)
            End If
            Return Me.columnGaugePointerType
        End Get
    End Property


    Public ReadOnly Property GaugeRadiusColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeRadius Is Nothing) OrElse (Not (Me.columnGaugeRadius.Table Is Me)) Then
                Me.columnGaugeRadius = Me.FindColumn("GaugeRadius", True)
            End If
            Return Me.columnGaugeRadius
        End Get
    End Property


    Public ReadOnly Property GaugeStartAngleColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeStartAngle Is Nothing) OrElse (Not (Me.columnGaugeStartAngle.Table Is Me)) Then
                Me.columnGaugeStartAngle = Me.FindColumn("GaugeStartAngle", True)
            End If
            Return Me.columnGaugeStartAngle
        End Get
    End Property


    Public ReadOnly Property GaugeSweepAngleColumn() As CCCDataColumn
        Get
            If (Me.columnGaugeSweepAngle Is Nothing) OrElse (Not (Me.columnGaugeSweepAngle.Table Is Me)) Then
                Me.columnGaugeSweepAngle = Me.FindColumn("GaugeSweepAngle", True)
            End If
            Return Me.columnGaugeSweepAngle
        End Get
    End Property


    Public ReadOnly Property ImageDisplayColumn() As CCCDataColumn
        Get
            If (Me.columnImageDisplay Is Nothing) OrElse (Not (Me.columnImageDisplay.Table Is Me)) Then
                Me.columnImageDisplay = Me.FindColumn("ImageDisplay", True)
            End If
            Return Me.columnImageDisplay
        End Get
    End Property


    Public ReadOnly Property ImageHeightColumn() As CCCDataColumn
        Get
            If (Me.columnImageHeight Is Nothing) OrElse (Not (Me.columnImageHeight.Table Is Me)) Then
                Me.columnImageHeight = Me.FindColumn("ImageHeight", True)
            End If
            Return Me.columnImageHeight
        End Get
    End Property


    Public ReadOnly Property ImageMIMETypeColumn() As CCCDataColumn
        Get
            If (Me.columnImageMIMEType Is Nothing) OrElse (Not (Me.columnImageMIMEType.Table Is Me)) Then
                Me.columnImageMIMEType = Me.FindColumn("ImageMIMEType", True)
            End If
            Return Me.columnImageMIMEType
        End Get
    End Property


    Public ReadOnly Property IncludeInChartByDefaultColumn() As CCCDataColumn
        Get
            Return Me.columnIncludeInChartByDefault
        End Get
    End Property


    Public ReadOnly Property IsFixedColumn() As CCCDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property


    Public ReadOnly Property IsHiddenColumn() As CCCDataColumn
        Get
            Return Me.columnIsHidden
        End Get
    End Property


    Public ReadOnly Property LabelAlignIDColumn() As CCCDataColumn
        Get
            If (Me.columnLabelAlignID Is Nothing) OrElse (Not (Me.columnLabelAlignID.Table Is Me)) Then
                Me.columnLabelAlignID = Me.FindColumn("LabelAlignID", True)
            End If
            Return Me.columnLabelAlignID
        End Get
    End Property


    Public ReadOnly Property LabelBackColourColumn() As CCCDataColumn
        Get
            If (Me.columnLabelBackColour Is Nothing) OrElse (Not (Me.columnLabelBackColour.Table Is Me)) Then
                Me.columnLabelBackColour = Me.FindColumn("LabelBackColour", True)
            End If
            Return Me.columnLabelBackColour
        End Get
    End Property


    Public ReadOnly Property LabelFontColourColumn() As CCCDataColumn
        Get
            If (Me.columnLabelFontColour Is Nothing) OrElse (Not (Me.columnLabelFontColour.Table Is Me)) Then
                Me.columnLabelFontColour = Me.FindColumn("LabelFontColour", True)
            End If
            Return Me.columnLabelFontColour
        End Get
    End Property


    Public ReadOnly Property LabelFontNameColumn() As CCCDataColumn
        Get
            If (Me.columnLabelFontName Is Nothing) OrElse (Not (Me.columnLabelFontName.Table Is Me)) Then
                Me.columnLabelFontName = Me.FindColumn("LabelFontName", True)
            End If
            Return Me.columnLabelFontName
        End Get
    End Property


    Public ReadOnly Property LabelFontSizeColumn() As CCCDataColumn
        Get
            If (Me.columnLabelFontSize Is Nothing) OrElse (Not (Me.columnLabelFontSize.Table Is Me)) Then
                Me.columnLabelFontSize = Me.FindColumn("LabelFontSize", True)
            End If
            Return Me.columnLabelFontSize
        End Get
    End Property


    Public ReadOnly Property LabelIsBoldColumn() As CCCDataColumn
        Get
            Return Me.columnLabelIsBold
        End Get
    End Property


    Public ReadOnly Property LabelIsItalicColumn() As CCCDataColumn
        Get
            Return Me.columnLabelIsItalic
        End Get
    End Property


    Public ReadOnly Property LabelIsUnderlineColumn() As CCCDataColumn
        Get
            Return Me.columnLabelIsUnderline
        End Get
    End Property


    Public ReadOnly Property LabelOrientationIDColumn() As CCCDataColumn
        Get
            If (Me.columnLabelOrientationID Is Nothing) OrElse (Not (Me.columnLabelOrientationID.Table Is Me)) Then
                Me.columnLabelOrientationID = Me.FindColumn("LabelOrientationID", True)
            End If
            Return Me.columnLabelOrientationID
        End Get
    End Property


    Public ReadOnly Property LabelSameAsTextColumn() As CCCDataColumn
        Get
            Return Me.columnLabelSameAsText
        End Get
    End Property


    Public ReadOnly Property LabelWidthColumn() As CCCDataColumn
        Get
            If (Me.columnLabelWidth Is Nothing) OrElse (Not (Me.columnLabelWidth.Table Is Me)) Then
                Me.columnLabelWidth = Me.FindColumn("LabelWidth", True)
            End If
            Return Me.columnLabelWidth
        End Get
    End Property


    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Not (Me.columnLastModifiedDate.Table Is Me)) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property


    Public ReadOnly Property LinkExpressionColumn() As CCCDataColumn
        Get
            If (Me.columnLinkExpression Is Nothing) OrElse (Not (Me.columnLinkExpression.Table Is Me)) Then
                Me.columnLinkExpression = Me.FindColumn("LinkExpression", True)
            End If
            Return Me.columnLinkExpression
        End Get
    End Property


    Public ReadOnly Property MatrixAggregationTypeIDColumn() As CCCDataColumn
        Get
            Return Me.columnMatrixAggregationTypeID
        End Get
    End Property


    Public ReadOnly Property MatrixColumnTypeOrderColumn() As CCCDataColumn
        Get
            Return Me.columnMatrixColumnTypeOrder
        End Get
    End Property


    Public ReadOnly Property ReportAllocatedSubReportIDColumn() As CCCDataColumn
        Get
            If (Me.columnReportAllocatedSubReportID Is Nothing) OrElse (Not (Me.columnReportAllocatedSubReportID.Table Is Me)) Then
                Me.columnReportAllocatedSubReportID = Me.FindColumn("ReportAllocatedSubReportID", True)
            End If
            Return Me.columnReportAllocatedSubReportID
        End Get
    End Property


    Public ReadOnly Property ReportColumnExpressionTextColumn() As CCCDataColumn
        Get
            If (Me.columnReportColumnExpressionText Is Nothing) OrElse (Not (Me.columnReportColumnExpressionText.Table Is Me)) Then
                Me.columnReportColumnExpressionText = Me.FindColumn("ReportColumnExpressionText", True)
            End If
            Return Me.columnReportColumnExpressionText
        End Get
    End Property


    Public ReadOnly Property ReportColumnExpressionTextChartColumn() As CCCDataColumn
        Get
            If (Me.columnReportColumnExpressionTextChart Is Nothing) OrElse (Not (Me.columnReportColumnExpressionTextChart.Table Is Me)) Then
                Me.columnReportColumnExpressionTextChart = Me.FindColumn("ReportColumnExpressionTextChart", True)
            End If
            Return Me.columnReportColumnExpressionTextChart
        End Get
    End Property


    Public ReadOnly Property ReportColumnIDColumn() As CCCDataColumn
        Get
            Return Me.columnReportColumnID
        End Get
    End Property


    Public ReadOnly Property ReportColumnOrderColumn() As CCCDataColumn
        Get
            Return Me.columnReportColumnOrder
        End Get
    End Property


    Public ReadOnly Property ReportHeadingLevelColumn() As CCCDataColumn
        Get
            If (Me.columnReportHeadingLevel Is Nothing) OrElse (Not (Me.columnReportHeadingLevel.Table Is Me)) Then
                Me.columnReportHeadingLevel = Me.FindColumn("ReportHeadingLevel", True)
            End If
            Return Me.columnReportHeadingLevel
        End Get
    End Property


    Public ReadOnly Property ReportIDColumn() As CCCDataColumn
        Get
            Return Me.columnReportID
        End Get
    End Property


    Public ReadOnly Property ReportNavigationIDColumn() As CCCDataColumn
        Get
            If (Me.columnReportNavigationID Is Nothing) OrElse (Not (Me.columnReportNavigationID.Table Is Me)) Then
                Me.columnReportNavigationID = Me.FindColumn("ReportNavigationID", True)
            End If
            Return Me.columnReportNavigationID
        End Get
    End Property


    Public ReadOnly Property ScaleRange1ColourColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange1Colour Is Nothing) OrElse (Not (Me.columnScaleRange1Colour.Table Is Me)) Then
                Me.columnScaleRange1Colour = Me.FindColumn("ScaleRange1Colour", True)
            End If
            Return Me.columnScaleRange1Colour
        End Get
    End Property


    Public ReadOnly Property ScaleRange1EndValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange1EndValue Is Nothing) OrElse (Not (Me.columnScaleRange1EndValue.Table Is Me)) Then
                Me.columnScaleRange1EndValue = Me.FindColumn("ScaleRange1EndValue", True)
            End If
            Return Me.columnScaleRange1EndValue
        End Get
    End Property


    Public ReadOnly Property ScaleRange1StartValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange1StartValue Is Nothing) OrElse (Not (Me.columnScaleRange1StartValue.Table Is Me)) Then
                Me.columnScaleRange1StartValue = Me.FindColumn("ScaleRange1StartValue", True)
            End If
            Return Me.columnScaleRange1StartValue
        End Get
    End Property


    Public ReadOnly Property ScaleRange2ColourColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange2Colour Is Nothing) OrElse (Not (Me.columnScaleRange2Colour.Table Is Me)) Then
                Me.columnScaleRange2Colour = Me.FindColumn("ScaleRange2Colour", True)
            End If
            Return Me.columnScaleRange2Colour
        End Get
    End Property


    Public ReadOnly Property ScaleRange2EndValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange2EndValue Is Nothing) OrElse (Not (Me.columnScaleRange2EndValue.Table Is Me)) Then
                Me.columnScaleRange2EndValue = Me.FindColumn("ScaleRange2EndValue", True)
            End If
            Return Me.columnScaleRange2EndValue
        End Get
    End Property


    Public ReadOnly Property ScaleRange2StartValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange2StartValue Is Nothing) OrElse (Not (Me.columnScaleRange2StartValue.Table Is Me)) Then
                Me.columnScaleRange2StartValue = Me.FindColumn("ScaleRange2StartValue", True)
            End If
            Return Me.columnScaleRange2StartValue
        End Get
    End Property


    Public ReadOnly Property ScaleRange3ColourColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange3Colour Is Nothing) OrElse (Not (Me.columnScaleRange3Colour.Table Is Me)) Then
                Me.columnScaleRange3Colour = Me.FindColumn("ScaleRange3Colour", True)
            End If
            Return Me.columnScaleRange3Colour
        End Get
    End Property


    Public ReadOnly Property ScaleRange3EndValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange3EndValue Is Nothing) OrElse (Not (Me.columnScaleRange3EndValue.Table Is Me)) Then
                Me.columnScaleRange3EndValue = Me.FindColumn("ScaleRange3EndValue", True)
            End If
            Return Me.columnScaleRange3EndValue
        End Get
    End Property


    Public ReadOnly Property ScaleRange3StartValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRange3StartValue Is Nothing) OrElse (Not (Me.columnScaleRange3StartValue.Table Is Me)) Then
                Me.columnScaleRange3StartValue = Me.FindColumn("ScaleRange3StartValue", True)
            End If
            Return Me.columnScaleRange3StartValue
        End Get
    End Property


    Public ReadOnly Property ScaleRangeMaximumValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRangeMaximumValue Is Nothing) OrElse (Not (Me.columnScaleRangeMaximumValue.Table Is Me)) Then
                Me.columnScaleRangeMaximumValue = Me.FindColumn("ScaleRangeMaximumValue", True)
            End If
            Return Me.columnScaleRangeMaximumValue
        End Get
    End Property


    Public ReadOnly Property ScaleRangeMinimumValueColumn() As CCCDataColumn
        Get
            If (Me.columnScaleRangeMinimumValue Is Nothing) OrElse (Not (Me.columnScaleRangeMinimumValue.Table Is Me)) Then
                Me.columnScaleRangeMinimumValue = Me.FindColumn("ScaleRangeMinimumValue", True)
            End If
            Return Me.columnScaleRangeMinimumValue
        End Get
    End Property


    Public ReadOnly Property ShortCaptionColumn() As CCCDataColumn
        Get
            If (Me.columnShortCaption Is Nothing) OrElse (Not (Me.columnShortCaption.Table Is Me)) Then
                Me.columnShortCaption = Me.FindColumn("ShortCaption", True)
            End If
            Return Me.columnShortCaption
        End Get
    End Property


    Public ReadOnly Property ShowByDefaultColumn() As CCCDataColumn
        Get
            Return Me.columnShowByDefault
        End Get
    End Property


    Public ReadOnly Property TextAlignIDColumn() As CCCDataColumn
        Get
            If (Me.columnTextAlignID Is Nothing) OrElse (Not (Me.columnTextAlignID.Table Is Me)) Then
                Me.columnTextAlignID = Me.FindColumn("TextAlignID", True)
            End If
            Return Me.columnTextAlignID
        End Get
    End Property


    Public ReadOnly Property TextBackColourColumn() As CCCDataColumn
        Get
            If (Me.columnTextBackColour Is Nothing) OrElse (Not (Me.columnTextBackColour.Table Is Me)) Then
                Me.columnTextBackColour = Me.FindColumn("TextBackColour", True)
            End If
            Return Me.columnTextBackColour
        End Get
    End Property


    Public ReadOnly Property TextCaseIDColumn() As CCCDataColumn
        Get
            If (Me.columnTextCaseID Is Nothing) OrElse (Not (Me.columnTextCaseID.Table Is Me)) Then
                Me.columnTextCaseID = Me.FindColumn("TextCaseID", True)
            End If
            Return Me.columnTextCaseID
        End Get
    End Property


    Public ReadOnly Property TextFieldColumnTotalsFormatColumn() As CCCDataColumn
        Get
            If (Me.columnTextFieldColumnTotalsFormat Is Nothing) OrElse (Not (Me.columnTextFieldColumnTotalsFormat.Table Is Me)) Then
                Me.columnTextFieldColumnTotalsFormat = Me.FindColumn("TextFieldColumnTotalsFormat", True)
            End If
            Return Me.columnTextFieldColumnTotalsFormat
        End Get
    End Property


    Public ReadOnly Property TextFieldFormatColumn() As CCCDataColumn
        Get
            If (Me.columnTextFieldFormat Is Nothing) OrElse (Not (Me.columnTextFieldFormat.Table Is Me)) Then
                Me.columnTextFieldFormat = Me.FindColumn("TextFieldFormat", True)
            End If
            Return Me.columnTextFieldFormat
        End Get
    End Property


    Public ReadOnly Property TextFontColourColumn() As CCCDataColumn
        Get
            If (Me.columnTextFontColour Is Nothing) OrElse (Not (Me.columnTextFontColour.Table Is Me)) Then
                Me.columnTextFontColour = Me.FindColumn("TextFontColour", True)
            End If
            Return Me.columnTextFontColour
        End Get
    End Property


    Public ReadOnly Property TextFontNameColumn() As CCCDataColumn
        Get
            If (Me.columnTextFontName Is Nothing) OrElse (Not (Me.columnTextFontName.Table Is Me)) Then
                Me.columnTextFontName = Me.FindColumn("TextFontName", True)
            End If
            Return Me.columnTextFontName
        End Get
    End Property


    Public ReadOnly Property TextFontSizeColumn() As CCCDataColumn
        Get
            If (Me.columnTextFontSize Is Nothing) OrElse (Not (Me.columnTextFontSize.Table Is Me)) Then
                Me.columnTextFontSize = Me.FindColumn("TextFontSize", True)
            End If
            Return Me.columnTextFontSize
        End Get
    End Property


    Public ReadOnly Property TextIsBoldColumn() As CCCDataColumn
        Get
            Return Me.columnTextIsBold
        End Get
    End Property


    Public ReadOnly Property TextIsItalicColumn() As CCCDataColumn
        Get
            Return Me.columnTextIsItalic
        End Get
    End Property


    Public ReadOnly Property TextIsUnderlineColumn() As CCCDataColumn
        Get
            Return Me.columnTextIsUnderline
        End Get
    End Property


    Public ReadOnly Property TreatDivideByZeroAs0Column() As CCCDataColumn
        Get
            If (Me.columnTreatDivideByZeroAs0 Is Nothing) OrElse (Not (Me.columnTreatDivideByZeroAs0.Table Is Me)) Then
                Me.columnTreatDivideByZeroAs0 = Me.FindColumn("TreatDivideByZeroAs0", True)
            End If
            Return Me.columnTreatDivideByZeroAs0
        End Get
    End Property


    Public ReadOnly Property ValueShowAsColumn() As CCCDataColumn
        Get
            If (Me.columnValueShowAs Is Nothing) OrElse (Not (Me.columnValueShowAs.Table Is Me)) Then
                Me.columnValueShowAs = Me.FindColumn("ValueShowAs", True)
            End If
            Return Me.columnValueShowAs
        End Get
    End Property


    Public Overrides Sub InitVars()

        If Me.columnAutoAdjustFieldWidth.Table Is Me Then
            Exit Sub
        End If


        Me.columnAutoAdjustFieldWidth = CType(Me.Columns("AutoAdjustFieldWidth"), CCCDataColumn)
        If (Me.columnAutoAdjustFieldWidth IsNot Nothing) Then
            Me.columnAutoAdjustFieldWidth.DataSourceColumnID = New System.Guid("8e0b08fb-4c6e-4050-889d-3217771528b9")
            Me.columnAutoAdjustFieldWidth.ColumnType = CType(1, ColumnType)
            Me.columnAutoAdjustFieldWidth.DBIsRequired = True
        End If

        Me.columnCanAdjustFieldWidth = CType(Me.Columns("CanAdjustFieldWidth"), CCCDataColumn)
        If (Me.columnCanAdjustFieldWidth IsNot Nothing) Then
            Me.columnCanAdjustFieldWidth.DataSourceColumnID = New System.Guid("afa2ba59-5d56-4d28-8e52-72829c116635")
            Me.columnCanAdjustFieldWidth.ColumnType = CType(1, ColumnType)
            Me.columnCanAdjustFieldWidth.DBIsRequired = True
        End If

        Me.columnCaption = CType(Me.Columns("Caption"), CCCDataColumn)
        If (Me.columnCaption IsNot Nothing) Then
            Me.columnCaption.DataSourceColumnID = New System.Guid("a27f8346-e01e-44a8-aa13-b1cd1ba2d1e5")
            Me.columnCaption.ColumnType = CType(1, ColumnType)
            Me.columnCaption.DBIsRequired = True
        End If

        Me.columnChartAggregationCustomExpressionText = CType(Me.Columns("ChartAggregationCustomExpressionText"), CCCDataColumn)
        If (Me.columnChartAggregationCustomExpressionText IsNot Nothing) Then
            Me.columnChartAggregationCustomExpressionText.DataSourceColumnID = New System.Guid("c44a772f-e14b-4d57-9b52-9624f230b047")
            Me.columnChartAggregationCustomExpressionText.ColumnType = CType(1, ColumnType)
            Me.columnChartAggregationCustomExpressionText.DBIsRequired = False
        End If

        Me.columnChartAggregationTypeID = CType(Me.Columns("ChartAggregationTypeID"), CCCDataColumn)
        If (Me.columnChartAggregationTypeID IsNot Nothing) Then
            Me.columnChartAggregationTypeID.DataSourceColumnID = New System.Guid("195072d3-84cc-4650-add6-d9082e68fded")
            Me.columnChartAggregationTypeID.ColumnType = CType(1, ColumnType)
            Me.columnChartAggregationTypeID.DBIsRequired = False
        End If

        Me.columnChartCaption = CType(Me.Columns("ChartCaption"), CCCDataColumn)
        If (Me.columnChartCaption IsNot Nothing) Then
            Me.columnChartCaption.DataSourceColumnID = New System.Guid("8320ac6d-28b7-49ed-837c-608d71ce0b1a")
            Me.columnChartCaption.ColumnType = CType(1, ColumnType)
            Me.columnChartCaption.DBIsRequired = False
        End If

        Me.columnChartColour = CType(Me.Columns("ChartColour"), CCCDataColumn)
        If (Me.columnChartColour IsNot Nothing) Then
            Me.columnChartColour.DataSourceColumnID = New System.Guid("210cdee2-791e-47dd-a866-12358cfe4a8e")
            Me.columnChartColour.ColumnType = CType(1, ColumnType)
            Me.columnChartColour.DBIsRequired = False
        End If

        Me.columnChartColumnGaugeTypeID = CType(Me.Columns("ChartColumnGaugeTypeID"), CCCDataColumn)
        If (Me.columnChartColumnGaugeTypeID IsNot Nothing) Then
            Me.columnChartColumnGaugeTypeID.DataSourceColumnID = New System.Guid("41847338-3c90-408e-946c-36cb69789fe0")
            Me.columnChartColumnGaugeTypeID.ColumnType = CType(1, ColumnType)
            Me.columnChartColumnGaugeTypeID.DBIsRequired = False
        End If

        Me.columnChartDataMarkerTypeID = CType(Me.Columns("ChartDataMarkerTypeID"), CCCDataColumn)
        If (Me.columnChartDataMarkerTypeID IsNot Nothing) Then
            Me.columnChartDataMarkerTypeID.DataSourceColumnID = New System.Guid("d81cc2b2-54e6-4b22-aa5f-be5fdd62c25a")
            Me.columnChartDataMarkerTypeID.ColumnType = CType(1, ColumnType)
            Me.columnChartDataMarkerTypeID.DBIsRequired = False
        End If

        Me.columnChartDisplayAsSeriesGroup = CType(Me.Columns("ChartDisplayAsSeriesGroup"), CCCDataColumn)
        If (Me.columnChartDisplayAsSeriesGroup IsNot Nothing) Then
            Me.columnChartDisplayAsSeriesGroup.DataSourceColumnID = New System.Guid("ccd5b8a1-abcb-41ec-a105-1e96a7f4675d")
            Me.columnChartDisplayAsSeriesGroup.ColumnType = CType(1, ColumnType)
            Me.columnChartDisplayAsSeriesGroup.DBIsRequired = True
        End If

        Me.columnChartShowDataAsLine = CType(Me.Columns("ChartShowDataAsLine"), CCCDataColumn)
        If (Me.columnChartShowDataAsLine IsNot Nothing) Then
            Me.columnChartShowDataAsLine.DataSourceColumnID = New System.Guid("6744b6cc-8df3-481e-b35b-0a07132c576c")
            Me.columnChartShowDataAsLine.ColumnType = CType(1, ColumnType)
            Me.columnChartShowDataAsLine.DBIsRequired = True
        End If

        Me.columnChartShowPieLabelAsPercentage = CType(Me.Columns("ChartShowPieLabelAsPercentage"), CCCDataColumn)
        If (Me.columnChartShowPieLabelAsPercentage IsNot Nothing) Then
            Me.columnChartShowPieLabelAsPercentage.DataSourceColumnID = New System.Guid("4fc55eb6-0d97-4394-a0fe-5f126fbcbde6")
            Me.columnChartShowPieLabelAsPercentage.ColumnType = CType(1, ColumnType)
            Me.columnChartShowPieLabelAsPercentage.DBIsRequired = False
        End If

        Me.columnCodeDataType = CType(Me.Columns("CodeDataType"), CCCDataColumn)
        If (Me.columnCodeDataType IsNot Nothing) Then
            Me.columnCodeDataType.DataSourceColumnID = New System.Guid("ef4d7f4e-0d5c-4e4f-b221-ea580274e2f6")
            Me.columnCodeDataType.ColumnType = CType(1, ColumnType)
            Me.columnCodeDataType.DBIsRequired = False
        End If

        Me.columnColumnAggregationTypeID = CType(Me.Columns("ColumnAggregationTypeID"), CCCDataColumn)
        If (Me.columnColumnAggregationTypeID IsNot Nothing) Then
            Me.columnColumnAggregationTypeID.DataSourceColumnID = New System.Guid("362a1e1b-307d-4d87-8bf8-0cf09b987800")
            Me.columnColumnAggregationTypeID.ColumnType = CType(1, ColumnType)
            Me.columnColumnAggregationTypeID.DBIsRequired = False
        End If

        Me.columnColumnExpressionText = CType(Me.Columns("ColumnExpressionText"), CCCDataColumn)
        If (Me.columnColumnExpressionText IsNot Nothing) Then
            Me.columnColumnExpressionText.DataSourceColumnID = New System.Guid("a20a5f22-4af1-4619-b044-eed4c21686b4")
            Me.columnColumnExpressionText.ColumnType = CType(1, ColumnType)
            Me.columnColumnExpressionText.DBIsRequired = False
        End If

        Me.columnColumnExpressionType = CType(Me.Columns("ColumnExpressionType"), CCCDataColumn)
        If (Me.columnColumnExpressionType IsNot Nothing) Then
            Me.columnColumnExpressionType.DataSourceColumnID = New System.Guid("583d5e8b-df4d-416e-9f27-4ff620723ef6")
            Me.columnColumnExpressionType.ColumnType = CType(1, ColumnType)
            Me.columnColumnExpressionType.DBIsRequired = False
        End If

        Me.columnColumnTotalAggregationCustomExpressionText = CType(Me.Columns("ColumnTotalAggregationCustomExpressionText"), CCCDataColumn)
        If (Me.columnColumnTotalAggregationCustomExpressionText IsNot Nothing) Then
            Me.columnColumnTotalAggregationCustomExpressionText.DataSourceColumnID = New System.Guid("0461c504-611b-42d4-bb4f-764a44a3cfea")
            Me.columnColumnTotalAggregationCustomExpressionText.ColumnType = CType(1, ColumnType)
            Me.columnColumnTotalAggregationCustomExpressionText.DBIsRequired = False
        End If

        Me.columnColumnTotalAggregationTypeID = CType(Me.Columns("ColumnTotalAggregationTypeID"), CCCDataColumn)
        If (Me.columnColumnTotalAggregationTypeID IsNot Nothing) Then
            Me.columnColumnTotalAggregationTypeID.DataSourceColumnID = New System.Guid("55a8d4d0-ac49-4025-bb94-d8ea430c3f5f")
            Me.columnColumnTotalAggregationTypeID.ColumnType = CType(1, ColumnType)
            Me.columnColumnTotalAggregationTypeID.DBIsRequired = False
        End If

        Me.columnColumnTotalSameAsTextFieldFormat = CType(Me.Columns("ColumnTotalSameAsTextFieldFormat"), CCCDataColumn)
        If (Me.columnColumnTotalSameAsTextFieldFormat IsNot Nothing) Then
            Me.columnColumnTotalSameAsTextFieldFormat.DataSourceColumnID = New System.Guid("2eaf6e30-eab4-4ed5-a989-a6499d756ca1")
            Me.columnColumnTotalSameAsTextFieldFormat.ColumnType = CType(1, ColumnType)
            Me.columnColumnTotalSameAsTextFieldFormat.DBIsRequired = True
        End If

        Me.columnCopyFormatToNextColumns = CType(Me.Columns("CopyFormatToNextColumns"), CCCDataColumn)
        If (Me.columnCopyFormatToNextColumns IsNot Nothing) Then
            Me.columnCopyFormatToNextColumns.DataSourceColumnID = New System.Guid("d0b9f50d-42cd-48e1-b823-6307e98f9c12")
            Me.columnCopyFormatToNextColumns.ColumnType = CType(1, ColumnType)
            Me.columnCopyFormatToNextColumns.DBIsRequired = True
        End If

        Me.columnDenominatorColumnAggregationTypeID = CType(Me.Columns("DenominatorColumnAggregationTypeID"), CCCDataColumn)
        If (Me.columnDenominatorColumnAggregationTypeID IsNot Nothing) Then
            Me.columnDenominatorColumnAggregationTypeID.DataSourceColumnID = New System.Guid("6a5538e2-9d58-44ce-9bed-61472d54b315")
            Me.columnDenominatorColumnAggregationTypeID.ColumnType = CType(1, ColumnType)
            Me.columnDenominatorColumnAggregationTypeID.DBIsRequired = False
        End If

        Me.columnDenominatorColumnExpressionText = CType(Me.Columns("DenominatorColumnExpressionText"), CCCDataColumn)
        If (Me.columnDenominatorColumnExpressionText IsNot Nothing) Then
            Me.columnDenominatorColumnExpressionText.DataSourceColumnID = New System.Guid("759d3985-9822-4d9a-9bc5-55a17bc7dc70")
            Me.columnDenominatorColumnExpressionText.ColumnType = CType(1, ColumnType)
            Me.columnDenominatorColumnExpressionText.DBIsRequired = False
        End If

        Me.columnFieldWidth = CType(Me.Columns("FieldWidth"), CCCDataColumn)
        If (Me.columnFieldWidth IsNot Nothing) Then
            Me.columnFieldWidth.DataSourceColumnID = New System.Guid("f17ece5d-fb51-44a1-ac3a-ead03ad678d9")
            Me.columnFieldWidth.ColumnType = CType(1, ColumnType)
            Me.columnFieldWidth.DBIsRequired = False
        End If

        Me.columnGaugeArrangement = CType(Me.Columns("GaugeArrangement"), CCCDataColumn)
        If (Me.columnGaugeArrangement IsNot Nothing) Then
            Me.columnGaugeArrangement.DataSourceColumnID = New System.Guid("a7cf35fa-5da9-4acc-b649-96339f5e0a02")
            Me.columnGaugeArrangement.ColumnType = CType(1, ColumnType)
            Me.columnGaugeArrangement.DBIsRequired = False
        End If

        Me.columnGaugeAspectRatio = CType(Me.Columns("GaugeAspectRatio"), CCCDataColumn)
        If (Me.columnGaugeAspectRatio IsNot Nothing) Then
            Me.columnGaugeAspectRatio.DataSourceColumnID = New System.Guid("e5afed53-5ecf-4cce-8ff9-cc64c60722db")
            Me.columnGaugeAspectRatio.ColumnType = CType(1, ColumnType)
            Me.columnGaugeAspectRatio.DBIsRequired = False
        End If

        Me.columnGaugeFrameShapeID = CType(Me.Columns("GaugeFrameShapeID"), CCCDataColumn)
        If (Me.columnGaugeFrameShapeID IsNot Nothing) Then
            Me.columnGaugeFrameShapeID.DataSourceColumnID = New System.Guid("1d9c282d-e655-42d7-afda-678abcdba9f3")
            Me.columnGaugeFrameShapeID.ColumnType = CType(1, ColumnType)
            Me.columnGaugeFrameShapeID.DBIsRequired = False
        End If

        Me.columnGaugeMargin = CType(Me.Columns("GaugeMargin"), CCCDataColumn)
        If (Me.columnGaugeMargin IsNot Nothing) Then
            Me.columnGaugeMargin.DataSourceColumnID = New System.Guid("500ebd89-673b-4e94-8c6c-717b4aa0e91b")
            Me.columnGaugeMargin.ColumnType = CType(1, ColumnType)
            Me.columnGaugeMargin.DBIsRequired = False
        End If

        Me.columnGaugeMultiplyScaleLabelsBy = CType(Me.Columns("GaugeMultiplyScaleLabelsBy"), CCCDataColumn)
        If (Me.columnGaugeMultiplyScaleLabelsBy IsNot Nothing) Then
            Me.columnGaugeMultiplyScaleLabelsBy.DataSourceColumnID = New System.Guid("7131b9e0-cd6c-4894-88b7-3a21382ce9df")
            Me.columnGaugeMultiplyScaleLabelsBy.ColumnType = CType(1, ColumnType)
            Me.columnGaugeMultiplyScaleLabelsBy.DBIsRequired = False
        End If

        Me.columnGaugeOffsetY = CType(Me.Columns("GaugeOffsetY"), CCCDataColumn)
        If (Me.columnGaugeOffsetY IsNot Nothing) Then
            Me.columnGaugeOffsetY.DataSourceColumnID = New System.Guid("721ea15f-63b5-48f0-9a8a-d6294097b2df")
            Me.columnGaugeOffsetY.ColumnType = CType(1, ColumnType)
            Me.columnGaugeOffsetY.DBIsRequired = False
        End If

        Me.columnGaugePointerType = CType(Me.Columns("GaugePointerType"), CCCDataColumn)
        If (Me.columnGaugePointerType IsNot Nothing) Then
            Me.columnGaugePointerType.DataSourceColumnID = New System.Guid("3f60f2ec-a002-43c5-83cf-f3975003fbfb")
            Me.columnGaugePointerType.ColumnType = CType(1, ColumnType)
            Me.columnGaugePointerType.DBIsRequired = False
        End If

        Me.columnGaugeRadius = CType(Me.Columns("GaugeRadius"), CCCDataColumn)
        If (Me.columnGaugeRadius IsNot Nothing) Then
            Me.columnGaugeRadius.DataSourceColumnID = New System.Guid("334ef432-cccc-4e6c-bcae-51d0b84a5d49")
            Me.columnGaugeRadius.ColumnType = CType(1, ColumnType)
            Me.columnGaugeRadius.DBIsRequired = False
        End If

        Me.columnGaugeStartAngle = CType(Me.Columns("GaugeStartAngle"), CCCDataColumn)
        If (Me.columnGaugeStartAngle IsNot Nothing) Then
            Me.columnGaugeStartAngle.DataSourceColumnID = New System.Guid("394e475c-3045-426f-b292-0afee240c434")
            Me.columnGaugeStartAngle.ColumnType = CType(1, ColumnType)
            Me.columnGaugeStartAngle.DBIsRequired = False
        End If

        Me.columnGaugeSweepAngle = CType(Me.Columns("GaugeSweepAngle"), CCCDataColumn)
        If (Me.columnGaugeSweepAngle IsNot Nothing) Then
            Me.columnGaugeSweepAngle.DataSourceColumnID = New System.Guid("b092790f-3fea-40ae-9583-e1f354eb18bd")
            Me.columnGaugeSweepAngle.ColumnType = CType(1, ColumnType)
            Me.columnGaugeSweepAngle.DBIsRequired = False
        End If

        Me.columnImageDisplay = CType(Me.Columns("ImageDisplay"), CCCDataColumn)
        If (Me.columnImageDisplay IsNot Nothing) Then
            Me.columnImageDisplay.DataSourceColumnID = New System.Guid("0c4261dc-79dd-46f3-bfb4-088da7b3fc14")
            Me.columnImageDisplay.ColumnType = CType(1, ColumnType)
            Me.columnImageDisplay.DBIsRequired = False
        End If

        Me.columnImageHeight = CType(Me.Columns("ImageHeight"), CCCDataColumn)
        If (Me.columnImageHeight IsNot Nothing) Then
            Me.columnImageHeight.DataSourceColumnID = New System.Guid("c393f9ec-fd6c-480a-826b-0a0669fdbaad")
            Me.columnImageHeight.ColumnType = CType(1, ColumnType)
            Me.columnImageHeight.DBIsRequired = False
        End If

        Me.columnImageMIMEType = CType(Me.Columns("ImageMIMEType"), CCCDataColumn)
        If (Me.columnImageMIMEType IsNot Nothing) Then
            Me.columnImageMIMEType.DataSourceColumnID = New System.Guid("204bb3bf-0a1e-43f2-9021-9e66bb77bc6e")
            Me.columnImageMIMEType.ColumnType = CType(1, ColumnType)
            Me.columnImageMIMEType.DBIsRequired = False
        End If

        Me.columnIncludeInChartByDefault = CType(Me.Columns("IncludeInChartByDefault"), CCCDataColumn)
        If (Me.columnIncludeInChartByDefault IsNot Nothing) Then
            Me.columnIncludeInChartByDefault.DataSourceColumnID = New System.Guid("b5da54fc-1d73-426f-a0c2-b68facf74009")
            Me.columnIncludeInChartByDefault.ColumnType = CType(1, ColumnType)
            Me.columnIncludeInChartByDefault.DBIsRequired = True
        End If

        Me.columnIsFixed = CType(Me.Columns("IsFixed"), CCCDataColumn)
        If (Me.columnIsFixed IsNot Nothing) Then
            Me.columnIsFixed.DataSourceColumnID = New System.Guid("38c84a93-571c-458f-b885-498f084d70ad")
            Me.columnIsFixed.ColumnType = CType(1, ColumnType)
            Me.columnIsFixed.DBIsRequired = True
        End If

        Me.columnIsHidden = CType(Me.Columns("IsHidden"), CCCDataColumn)
        If (Me.columnIsHidden IsNot Nothing) Then
            Me.columnIsHidden.DataSourceColumnID = New System.Guid("cfe2fd11-1e99-4bca-8e5e-730ea4c8ede2")
            Me.columnIsHidden.ColumnType = CType(1, ColumnType)
            Me.columnIsHidden.DBIsRequired = True
        End If

        Me.columnLabelAlignID = CType(Me.Columns("LabelAlignID"), CCCDataColumn)
        If (Me.columnLabelAlignID IsNot Nothing) Then
            Me.columnLabelAlignID.DataSourceColumnID = New System.Guid("b73eb7a9-168c-4169-8782-c59939645be4")
            Me.columnLabelAlignID.ColumnType = CType(1, ColumnType)
            Me.columnLabelAlignID.DBIsRequired = False
        End If

        Me.columnLabelBackColour = CType(Me.Columns("LabelBackColour"), CCCDataColumn)
        If (Me.columnLabelBackColour IsNot Nothing) Then
            Me.columnLabelBackColour.DataSourceColumnID = New System.Guid("1a4f0ce2-e1ed-4fb4-84c9-b036a72befc7")
            Me.columnLabelBackColour.ColumnType = CType(1, ColumnType)
            Me.columnLabelBackColour.DBIsRequired = False
        End If

        Me.columnLabelFontColour = CType(Me.Columns("LabelFontColour"), CCCDataColumn)
        If (Me.columnLabelFontColour IsNot Nothing) Then
            Me.columnLabelFontColour.DataSourceColumnID = New System.Guid("5101ede4-1307-4556-a627-e36c987cda3e")
            Me.columnLabelFontColour.ColumnType = CType(1, ColumnType)
            Me.columnLabelFontColour.DBIsRequired = False
        End If

        Me.columnLabelFontName = CType(Me.Columns("LabelFontName"), CCCDataColumn)
        If (Me.columnLabelFontName IsNot Nothing) Then
            Me.columnLabelFontName.DataSourceColumnID = New System.Guid("6492e2d7-6db8-47f8-84d0-7d4ce7ecad72")
            Me.columnLabelFontName.ColumnType = CType(1, ColumnType)
            Me.columnLabelFontName.DBIsRequired = False
        End If

        Me.columnLabelFontSize = CType(Me.Columns("LabelFontSize"), CCCDataColumn)
        If (Me.columnLabelFontSize IsNot Nothing) Then
            Me.columnLabelFontSize.DataSourceColumnID = New System.Guid("a2f11187-6530-4311-8af6-ee780b3a1189")
            Me.columnLabelFontSize.ColumnType = CType(1, ColumnType)
            Me.columnLabelFontSize.DBIsRequired = False
        End If

        Me.columnLabelIsBold = CType(Me.Columns("LabelIsBold"), CCCDataColumn)
        If (Me.columnLabelIsBold IsNot Nothing) Then
            Me.columnLabelIsBold.DataSourceColumnID = New System.Guid("c89ea698-f35c-4bd3-9cbf-d2634c70d829")
            Me.columnLabelIsBold.ColumnType = CType(1, ColumnType)
            Me.columnLabelIsBold.DBIsRequired = True
        End If

        Me.columnLabelIsItalic = CType(Me.Columns("LabelIsItalic"), CCCDataColumn)
        If (Me.columnLabelIsItalic IsNot Nothing) Then
            Me.columnLabelIsItalic.DataSourceColumnID = New System.Guid("61df8bfa-7809-4832-8225-17d7530a6938")
            Me.columnLabelIsItalic.ColumnType = CType(1, ColumnType)
            Me.columnLabelIsItalic.DBIsRequired = True
        End If

        Me.columnLabelIsUnderline = CType(Me.Columns("LabelIsUnderline"), CCCDataColumn)
        If (Me.columnLabelIsUnderline IsNot Nothing) Then
            Me.columnLabelIsUnderline.DataSourceColumnID = New System.Guid("ac60f264-fb05-46d3-898b-393a35162d94")
            Me.columnLabelIsUnderline.ColumnType = CType(1, ColumnType)
            Me.columnLabelIsUnderline.DBIsRequired = True
        End If

        Me.columnLabelOrientationID = CType(Me.Columns("LabelOrientationID"), CCCDataColumn)
        If (Me.columnLabelOrientationID IsNot Nothing) Then
            Me.columnLabelOrientationID.DataSourceColumnID = New System.Guid("89cd6a95-51ca-49b8-99d7-db1f9b99ef16")
            Me.columnLabelOrientationID.ColumnType = CType(1, ColumnType)
            Me.columnLabelOrientationID.DBIsRequired = False
        End If

        Me.columnLabelSameAsText = CType(Me.Columns("LabelSameAsText"), CCCDataColumn)
        If (Me.columnLabelSameAsText IsNot Nothing) Then
            Me.columnLabelSameAsText.DataSourceColumnID = New System.Guid("6db50038-1933-47d0-adbb-21e9e21ee269")
            Me.columnLabelSameAsText.ColumnType = CType(1, ColumnType)
            Me.columnLabelSameAsText.DBIsRequired = True
        End If

        Me.columnLabelWidth = CType(Me.Columns("LabelWidth"), CCCDataColumn)
        If (Me.columnLabelWidth IsNot Nothing) Then
            Me.columnLabelWidth.DataSourceColumnID = New System.Guid("e77ddc3f-8aaf-4233-8bea-556451abdd4c")
            Me.columnLabelWidth.ColumnType = CType(1, ColumnType)
            Me.columnLabelWidth.DBIsRequired = False
        End If

        Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
        If (Me.columnLastModifiedDate IsNot Nothing) Then
            Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("5355caa1-5542-4c02-887a-6213f6e4a638")
            Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
            Me.columnLastModifiedDate.DBIsRequired = False
        End If

        Me.columnLinkExpression = CType(Me.Columns("LinkExpression"), CCCDataColumn)
        If (Me.columnLinkExpression IsNot Nothing) Then
            Me.columnLinkExpression.DataSourceColumnID = New System.Guid("ad70fa89-446b-4cc3-9c55-a731726d05cd")
            Me.columnLinkExpression.ColumnType = CType(1, ColumnType)
            Me.columnLinkExpression.DBIsRequired = False
        End If

        Me.columnMatrixAggregationTypeID = CType(Me.Columns("MatrixAggregationTypeID"), CCCDataColumn)
        If (Me.columnMatrixAggregationTypeID IsNot Nothing) Then
            Me.columnMatrixAggregationTypeID.DataSourceColumnID = New System.Guid("95a5f2d5-2ccc-4560-859b-e83b2677acfb")
            Me.columnMatrixAggregationTypeID.ColumnType = CType(1, ColumnType)
            Me.columnMatrixAggregationTypeID.DBIsRequired = False
        End If

        Me.columnMatrixColumnTypeOrder = CType(Me.Columns("MatrixColumnTypeOrder"), CCCDataColumn)
        If (Me.columnMatrixColumnTypeOrder IsNot Nothing) Then
            Me.columnMatrixColumnTypeOrder.DataSourceColumnID = New System.Guid("700e0873-f57a-472c-abb3-fc22fe4d516b")
            Me.columnMatrixColumnTypeOrder.ColumnType = CType(3, ColumnType)
            Me.columnMatrixColumnTypeOrder.DBIsRequired = False
        End If

        Me.columnReportAllocatedSubReportID = CType(Me.Columns("ReportAllocatedSubReportID"), CCCDataColumn)
        If (Me.columnReportAllocatedSubReportID IsNot Nothing) Then
            Me.columnReportAllocatedSubReportID.DataSourceColumnID = New System.Guid("c6cfd3e9-06f7-4475-bb6e-8b819bd17f44")
            Me.columnReportAllocatedSubReportID.ColumnType = CType(5, ColumnType)
            Me.columnReportAllocatedSubReportID.DBIsRequired = False
        End If

        Me.columnReportColumnExpressionText = CType(Me.Columns("ReportColumnExpressionText"), CCCDataColumn)
        If (Me.columnReportColumnExpressionText IsNot Nothing) Then
            Me.columnReportColumnExpressionText.DataSourceColumnID = New System.Guid("31c0a061-105c-4fad-849f-d369cd760fb8")
            Me.columnReportColumnExpressionText.ColumnType = CType(1, ColumnType)
            Me.columnReportColumnExpressionText.DBIsRequired = False
        End If

        Me.columnReportColumnExpressionTextChart = CType(Me.Columns("ReportColumnExpressionTextChart"), CCCDataColumn)
        If (Me.columnReportColumnExpressionTextChart IsNot Nothing) Then
            Me.columnReportColumnExpressionTextChart.DataSourceColumnID = New System.Guid("06d77845-253d-4c1a-998c-dd4133f0a8d3")
            Me.columnReportColumnExpressionTextChart.ColumnType = CType(1, ColumnType)
            Me.columnReportColumnExpressionTextChart.DBIsRequired = False
        End If

        Me.columnReportColumnID = CType(Me.Columns("ReportColumnID"), CCCDataColumn)
        If (Me.columnReportColumnID IsNot Nothing) Then
            Me.columnReportColumnID.DataSourceColumnID = New System.Guid("e0f40064-4875-4213-9631-997a51e0f07e")
            Me.columnReportColumnID.ColumnType = CType(1, ColumnType)
            Me.columnReportColumnID.DBIsRequired = True
        End If

        Me.columnReportColumnOrder = CType(Me.Columns("ReportColumnOrder"), CCCDataColumn)
        If (Me.columnReportColumnOrder IsNot Nothing) Then
            Me.columnReportColumnOrder.DataSourceColumnID = New System.Guid("1093a515-f9b0-4c92-b0d7-ebd2da18c2fd")
            Me.columnReportColumnOrder.ColumnType = CType(1, ColumnType)
            Me.columnReportColumnOrder.DBIsRequired = True
        End If

        Me.columnReportHeadingLevel = CType(Me.Columns("ReportHeadingLevel"), CCCDataColumn)
        If (Me.columnReportHeadingLevel IsNot Nothing) Then
            Me.columnReportHeadingLevel.DataSourceColumnID = New System.Guid("43ba79df-4e9c-43fe-9942-0c31faba2f6e")
            Me.columnReportHeadingLevel.ColumnType = CType(1, ColumnType)
            Me.columnReportHeadingLevel.DBIsRequired = False
        End If

        Me.columnReportID = CType(Me.Columns("ReportID"), CCCDataColumn)
        If (Me.columnReportID IsNot Nothing) Then
            Me.columnReportID.DataSourceColumnID = New System.Guid("57e6438b-0a3c-4a60-8189-f6cb7433c9e2")
            Me.columnReportID.ColumnType = CType(1, ColumnType)
            Me.columnReportID.DBIsRequired = True
        End If

        Me.columnReportNavigationID = CType(Me.Columns("ReportNavigationID"), CCCDataColumn)
        If (Me.columnReportNavigationID IsNot Nothing) Then
            Me.columnReportNavigationID.DataSourceColumnID = New System.Guid("6170d5e4-7164-452c-8af1-26dca7b96412")
            Me.columnReportNavigationID.ColumnType = CType(1, ColumnType)
            Me.columnReportNavigationID.DBIsRequired = False
        End If

        Me.columnScaleRange1Colour = CType(Me.Columns("ScaleRange1Colour"), CCCDataColumn)
        If (Me.columnScaleRange1Colour IsNot Nothing) Then
            Me.columnScaleRange1Colour.DataSourceColumnID = New System.Guid("2c70ba35-3fc3-4684-88fd-2b1f035e1874")
            Me.columnScaleRange1Colour.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange1Colour.DBIsRequired = False
        End If

        Me.columnScaleRange1EndValue = CType(Me.Columns("ScaleRange1EndValue"), CCCDataColumn)
        If (Me.columnScaleRange1EndValue IsNot Nothing) Then
            Me.columnScaleRange1EndValue.DataSourceColumnID = New System.Guid("98e42fa2-6988-43c1-9b74-d43cf532278c")
            Me.columnScaleRange1EndValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange1EndValue.DBIsRequired = False
        End If

        Me.columnScaleRange1StartValue = CType(Me.Columns("ScaleRange1StartValue"), CCCDataColumn)
        If (Me.columnScaleRange1StartValue IsNot Nothing) Then
            Me.columnScaleRange1StartValue.DataSourceColumnID = New System.Guid("0ded4bca-1ca4-4297-99fc-d9ce3fe1eb6b")
            Me.columnScaleRange1StartValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange1StartValue.DBIsRequired = False
        End If

        Me.columnScaleRange2Colour = CType(Me.Columns("ScaleRange2Colour"), CCCDataColumn)
        If (Me.columnScaleRange2Colour IsNot Nothing) Then
            Me.columnScaleRange2Colour.DataSourceColumnID = New System.Guid("c096ca80-2c97-4395-a179-cf70bb87bdfe")
            Me.columnScaleRange2Colour.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange2Colour.DBIsRequired = False
        End If

        Me.columnScaleRange2EndValue = CType(Me.Columns("ScaleRange2EndValue"), CCCDataColumn)
        If (Me.columnScaleRange2EndValue IsNot Nothing) Then
            Me.columnScaleRange2EndValue.DataSourceColumnID = New System.Guid("eb3e045a-e768-4ec0-b9d4-2c12a86bb8ad")
            Me.columnScaleRange2EndValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange2EndValue.DBIsRequired = False
        End If

        Me.columnScaleRange2StartValue = CType(Me.Columns("ScaleRange2StartValue"), CCCDataColumn)
        If (Me.columnScaleRange2StartValue IsNot Nothing) Then
            Me.columnScaleRange2StartValue.DataSourceColumnID = New System.Guid("4700f1c1-d236-4902-be25-fdc1b0001a68")
            Me.columnScaleRange2StartValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange2StartValue.DBIsRequired = False
        End If

        Me.columnScaleRange3Colour = CType(Me.Columns("ScaleRange3Colour"), CCCDataColumn)
        If (Me.columnScaleRange3Colour IsNot Nothing) Then
            Me.columnScaleRange3Colour.DataSourceColumnID = New System.Guid("0bbc7815-d361-44c1-b252-dc7b93f7d43b")
            Me.columnScaleRange3Colour.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange3Colour.DBIsRequired = False
        End If

        Me.columnScaleRange3EndValue = CType(Me.Columns("ScaleRange3EndValue"), CCCDataColumn)
        If (Me.columnScaleRange3EndValue IsNot Nothing) Then
            Me.columnScaleRange3EndValue.DataSourceColumnID = New System.Guid("083281be-3b20-4219-8f8f-e4655c7bcd4d")
            Me.columnScaleRange3EndValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange3EndValue.DBIsRequired = False
        End If

        Me.columnScaleRange3StartValue = CType(Me.Columns("ScaleRange3StartValue"), CCCDataColumn)
        If (Me.columnScaleRange3StartValue IsNot Nothing) Then
            Me.columnScaleRange3StartValue.DataSourceColumnID = New System.Guid("8045e104-8924-433d-94e7-256ae317f8cc")
            Me.columnScaleRange3StartValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRange3StartValue.DBIsRequired = False
        End If

        Me.columnScaleRangeMaximumValue = CType(Me.Columns("ScaleRangeMaximumValue"), CCCDataColumn)
        If (Me.columnScaleRangeMaximumValue IsNot Nothing) Then
            Me.columnScaleRangeMaximumValue.DataSourceColumnID = New System.Guid("01e30b92-1be7-4c60-98f3-92e0adc9ee38")
            Me.columnScaleRangeMaximumValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRangeMaximumValue.DBIsRequired = False
        End If

        Me.columnScaleRangeMinimumValue = CType(Me.Columns("ScaleRangeMinimumValue"), CCCDataColumn)
        If (Me.columnScaleRangeMinimumValue IsNot Nothing) Then
            Me.columnScaleRangeMinimumValue.DataSourceColumnID = New System.Guid("3bc9a47b-6abe-4f9d-819e-c078e5f71811")
            Me.columnScaleRangeMinimumValue.ColumnType = CType(1, ColumnType)
            Me.columnScaleRangeMinimumValue.DBIsRequired = False
        End If

        Me.columnShortCaption = CType(Me.Columns("ShortCaption"), CCCDataColumn)
        If (Me.columnShortCaption IsNot Nothing) Then
            Me.columnShortCaption.DataSourceColumnID = New System.Guid("f6283aa9-017c-4bc9-8544-d4ddbbfa2317")
            Me.columnShortCaption.ColumnType = CType(1, ColumnType)
            Me.columnShortCaption.DBIsRequired = False
        End If

        Me.columnShowByDefault = CType(Me.Columns("ShowByDefault"), CCCDataColumn)
        If (Me.columnShowByDefault IsNot Nothing) Then
            Me.columnShowByDefault.DataSourceColumnID = New System.Guid("944bf881-daf5-40e9-9733-2ecdc1cd2226")
            Me.columnShowByDefault.ColumnType = CType(1, ColumnType)
            Me.columnShowByDefault.DBIsRequired = True
        End If

        Me.columnTextAlignID = CType(Me.Columns("TextAlignID"), CCCDataColumn)
        If (Me.columnTextAlignID IsNot Nothing) Then
            Me.columnTextAlignID.DataSourceColumnID = New System.Guid("c5f5e491-1d48-4081-a107-ecab4765f875")
            Me.columnTextAlignID.ColumnType = CType(1, ColumnType)
            Me.columnTextAlignID.DBIsRequired = False
        End If

        Me.columnTextBackColour = CType(Me.Columns("TextBackColour"), CCCDataColumn)
        If (Me.columnTextBackColour IsNot Nothing) Then
            Me.columnTextBackColour.DataSourceColumnID = New System.Guid("28066be4-998a-4ff3-b8a4-d3fe2f7d2c8d")
            Me.columnTextBackColour.ColumnType = CType(1, ColumnType)
            Me.columnTextBackColour.DBIsRequired = False
        End If

        Me.columnTextCaseID = CType(Me.Columns("TextCaseID"), CCCDataColumn)
        If (Me.columnTextCaseID IsNot Nothing) Then
            Me.columnTextCaseID.DataSourceColumnID = New System.Guid("6728cef9-2a13-40ff-b2e7-b543629e9a14")
            Me.columnTextCaseID.ColumnType = CType(1, ColumnType)
            Me.columnTextCaseID.DBIsRequired = False
        End If

        Me.columnTextFieldColumnTotalsFormat = CType(Me.Columns("TextFieldColumnTotalsFormat"), CCCDataColumn)
        If (Me.columnTextFieldColumnTotalsFormat IsNot Nothing) Then
            Me.columnTextFieldColumnTotalsFormat.DataSourceColumnID = New System.Guid("90a544af-ae97-4fc9-924c-cf8e863ff803")
            Me.columnTextFieldColumnTotalsFormat.ColumnType = CType(1, ColumnType)
            Me.columnTextFieldColumnTotalsFormat.DBIsRequired = False
        End If

        Me.columnTextFieldFormat = CType(Me.Columns("TextFieldFormat"), CCCDataColumn)
        If (Me.columnTextFieldFormat IsNot Nothing) Then
            Me.columnTextFieldFormat.DataSourceColumnID = New System.Guid("45a4411d-4b51-4b12-b759-2c5fe6327dc4")
            Me.columnTextFieldFormat.ColumnType = CType(1, ColumnType)
            Me.columnTextFieldFormat.DBIsRequired = False
        End If

        Me.columnTextFontColour = CType(Me.Columns("TextFontColour"), CCCDataColumn)
        If (Me.columnTextFontColour IsNot Nothing) Then
            Me.columnTextFontColour.DataSourceColumnID = New System.Guid("0fb14efc-a716-43cb-ab34-ce55ee232a86")
            Me.columnTextFontColour.ColumnType = CType(1, ColumnType)
            Me.columnTextFontColour.DBIsRequired = False
        End If

        Me.columnTextFontName = CType(Me.Columns("TextFontName"), CCCDataColumn)
        If (Me.columnTextFontName IsNot Nothing) Then
            Me.columnTextFontName.DataSourceColumnID = New System.Guid("162077bb-e05c-48d7-ac67-25656e419806")
            Me.columnTextFontName.ColumnType = CType(1, ColumnType)
            Me.columnTextFontName.DBIsRequired = False
        End If

        Me.columnTextFontSize = CType(Me.Columns("TextFontSize"), CCCDataColumn)
        If (Me.columnTextFontSize IsNot Nothing) Then
            Me.columnTextFontSize.DataSourceColumnID = New System.Guid("2b1d6252-6814-475a-89dd-97bc3717b27e")
            Me.columnTextFontSize.ColumnType = CType(1, ColumnType)
            Me.columnTextFontSize.DBIsRequired = False
        End If

        Me.columnTextIsBold = CType(Me.Columns("TextIsBold"), CCCDataColumn)
        If (Me.columnTextIsBold IsNot Nothing) Then
            Me.columnTextIsBold.DataSourceColumnID = New System.Guid("5ad95989-ce8a-4aec-bda7-b6094b3f8c6d")
            Me.columnTextIsBold.ColumnType = CType(1, ColumnType)
            Me.columnTextIsBold.DBIsRequired = True
        End If

        Me.columnTextIsItalic = CType(Me.Columns("TextIsItalic"), CCCDataColumn)
        If (Me.columnTextIsItalic IsNot Nothing) Then
            Me.columnTextIsItalic.DataSourceColumnID = New System.Guid("4160c738-467b-4dab-97f4-79ba327eae84")
            Me.columnTextIsItalic.ColumnType = CType(1, ColumnType)
            Me.columnTextIsItalic.DBIsRequired = True
        End If

        Me.columnTextIsUnderline = CType(Me.Columns("TextIsUnderline"), CCCDataColumn)
        If (Me.columnTextIsUnderline IsNot Nothing) Then
            Me.columnTextIsUnderline.DataSourceColumnID = New System.Guid("a4a44ea1-e83e-4a89-8d2e-13074ccf94e4")
            Me.columnTextIsUnderline.ColumnType = CType(1, ColumnType)
            Me.columnTextIsUnderline.DBIsRequired = True
        End If

        Me.columnTreatDivideByZeroAs0 = CType(Me.Columns("TreatDivideByZeroAs0"), CCCDataColumn)
        If (Me.columnTreatDivideByZeroAs0 IsNot Nothing) Then
            Me.columnTreatDivideByZeroAs0.DataSourceColumnID = New System.Guid("8454ad76-49e7-43d2-8d3e-5208c391266d")
            Me.columnTreatDivideByZeroAs0.ColumnType = CType(1, ColumnType)
            Me.columnTreatDivideByZeroAs0.DBIsRequired = False
        End If

        Me.columnValueShowAs = CType(Me.Columns("ValueShowAs"), CCCDataColumn)
        If (Me.columnValueShowAs IsNot Nothing) Then
            Me.columnValueShowAs.DataSourceColumnID = New System.Guid("c5551454-1fb9-4f34-9168-6b28c36ac422")
            Me.columnValueShowAs.ColumnType = CType(1, ColumnType)
            Me.columnValueShowAs.DBIsRequired = False
        End If
    End Sub

    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        Me.columnAutoAdjustFieldWidth = New CCCDataColumn("AutoAdjustFieldWidth", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("8e0b08fb-4c6e-4050-889d-3217771528b9"))
        MyBase.Columns.Add(Me.columnAutoAdjustFieldWidth)
        Me.columnAutoAdjustFieldWidth.ColumnType = CType(1, ColumnType)
        Me.columnAutoAdjustFieldWidth.DBIsRequired = True

        Me.columnCanAdjustFieldWidth = New CCCDataColumn("CanAdjustFieldWidth", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("afa2ba59-5d56-4d28-8e52-72829c116635"))
        MyBase.Columns.Add(Me.columnCanAdjustFieldWidth)
        Me.columnCanAdjustFieldWidth.ColumnType = CType(1, ColumnType)
        Me.columnCanAdjustFieldWidth.DBIsRequired = True

        Me.columnCaption = New CCCDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a27f8346-e01e-44a8-aa13-b1cd1ba2d1e5"))
        MyBase.Columns.Add(Me.columnCaption)
        Me.columnCaption.ColumnType = CType(1, ColumnType)
        Me.columnCaption.DBIsRequired = True
        Me.columnCaption.MaxLength = 128

        Me.columnChartAggregationCustomExpressionText = New CCCDataColumn("ChartAggregationCustomExpressionText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c44a772f-e14b-4d57-9b52-9624f230b047"))
        MyBase.Columns.Add(Me.columnChartAggregationCustomExpressionText)
        Me.columnChartAggregationCustomExpressionText.ColumnType = CType(1, ColumnType)
        Me.columnChartAggregationCustomExpressionText.DBIsRequired = False

        Me.columnChartAggregationTypeID = New CCCDataColumn("ChartAggregationTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("195072d3-84cc-4650-add6-d9082e68fded"))
        MyBase.Columns.Add(Me.columnChartAggregationTypeID)
        Me.columnChartAggregationTypeID.ColumnType = CType(1, ColumnType)
        Me.columnChartAggregationTypeID.DBIsRequired = False

        Me.columnChartCaption = New CCCDataColumn("ChartCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("8320ac6d-28b7-49ed-837c-608d71ce0b1a"))
        MyBase.Columns.Add(Me.columnChartCaption)
        Me.columnChartCaption.ColumnType = CType(1, ColumnType)
        Me.columnChartCaption.DBIsRequired = False
        Me.columnChartCaption.MaxLength = 128

        Me.columnChartColour = New CCCDataColumn("ChartColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("210cdee2-791e-47dd-a866-12358cfe4a8e"))
        MyBase.Columns.Add(Me.columnChartColour)
        Me.columnChartColour.ColumnType = CType(1, ColumnType)
        Me.columnChartColour.DBIsRequired = False

        Me.columnChartColumnGaugeTypeID = New CCCDataColumn("ChartColumnGaugeTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("41847338-3c90-408e-946c-36cb69789fe0"))
        MyBase.Columns.Add(Me.columnChartColumnGaugeTypeID)
        Me.columnChartColumnGaugeTypeID.ColumnType = CType(1, ColumnType)
        Me.columnChartColumnGaugeTypeID.DBIsRequired = False

        Me.columnChartDataMarkerTypeID = New CCCDataColumn("ChartDataMarkerTypeID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("d81cc2b2-54e6-4b22-aa5f-be5fdd62c25a"))
        MyBase.Columns.Add(Me.columnChartDataMarkerTypeID)
        Me.columnChartDataMarkerTypeID.ColumnType = CType(1, ColumnType)
        Me.columnChartDataMarkerTypeID.DBIsRequired = False

        Me.columnChartDisplayAsSeriesGroup = New CCCDataColumn("ChartDisplayAsSeriesGroup", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ccd5b8a1-abcb-41ec-a105-1e96a7f4675d"))
        MyBase.Columns.Add(Me.columnChartDisplayAsSeriesGroup)
        Me.columnChartDisplayAsSeriesGroup.ColumnType = CType(1, ColumnType)
        Me.columnChartDisplayAsSeriesGroup.DBIsRequired = True

        Me.columnChartShowDataAsLine = New CCCDataColumn("ChartShowDataAsLine", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6744b6cc-8df3-481e-b35b-0a07132c576c"))
        MyBase.Columns.Add(Me.columnChartShowDataAsLine)
        Me.columnChartShowDataAsLine.ColumnType = CType(1, ColumnType)
        Me.columnChartShowDataAsLine.DBIsRequired = True

        Me.columnChartShowPieLabelAsPercentage = New CCCDataColumn("ChartShowPieLabelAsPercentage", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4fc55eb6-0d97-4394-a0fe-5f126fbcbde6"))
        MyBase.Columns.Add(Me.columnChartShowPieLabelAsPercentage)
        Me.columnChartShowPieLabelAsPercentage.ColumnType = CType(1, ColumnType)
        Me.columnChartShowPieLabelAsPercentage.DBIsRequired = False

        Me.columnCodeDataType = New CCCDataColumn("CodeDataType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ef4d7f4e-0d5c-4e4f-b221-ea580274e2f6"))
        MyBase.Columns.Add(Me.columnCodeDataType)
        Me.columnCodeDataType.ColumnType = CType(1, ColumnType)
        Me.columnCodeDataType.DBIsRequired = False
        Me.columnCodeDataType.MaxLength = 50

        Me.columnColumnAggregationTypeID = New CCCDataColumn("ColumnAggregationTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("362a1e1b-307d-4d87-8bf8-0cf09b987800"))
        MyBase.Columns.Add(Me.columnColumnAggregationTypeID)
        Me.columnColumnAggregationTypeID.ColumnType = CType(1, ColumnType)
        Me.columnColumnAggregationTypeID.DBIsRequired = False

        Me.columnColumnExpressionText = New CCCDataColumn("ColumnExpressionText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a20a5f22-4af1-4619-b044-eed4c21686b4"))
        MyBase.Columns.Add(Me.columnColumnExpressionText)
        Me.columnColumnExpressionText.ColumnType = CType(1, ColumnType)
        Me.columnColumnExpressionText.DBIsRequired = False

        Me.columnColumnExpressionType = New CCCDataColumn("ColumnExpressionType", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("583d5e8b-df4d-416e-9f27-4ff620723ef6"))
        MyBase.Columns.Add(Me.columnColumnExpressionType)
        Me.columnColumnExpressionType.ColumnType = CType(1, ColumnType)
        Me.columnColumnExpressionType.DBIsRequired = False

        Me.columnColumnTotalAggregationCustomExpressionText = New CCCDataColumn("ColumnTotalAggregationCustomExpressionText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0461c504-611b-42d4-bb4f-764a44a3cfea"))
        MyBase.Columns.Add(Me.columnColumnTotalAggregationCustomExpressionText)
        Me.columnColumnTotalAggregationCustomExpressionText.ColumnType = CType(1, ColumnType)
        Me.columnColumnTotalAggregationCustomExpressionText.DBIsRequired = False
        Me.columnColumnTotalAggregationCustomExpressionText.MaxLength = 500

        Me.columnColumnTotalAggregationTypeID = New CCCDataColumn("ColumnTotalAggregationTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("55a8d4d0-ac49-4025-bb94-d8ea430c3f5f"))
        MyBase.Columns.Add(Me.columnColumnTotalAggregationTypeID)
        Me.columnColumnTotalAggregationTypeID.ColumnType = CType(1, ColumnType)
        Me.columnColumnTotalAggregationTypeID.DBIsRequired = False

        Me.columnColumnTotalSameAsTextFieldFormat = New CCCDataColumn("ColumnTotalSameAsTextFieldFormat", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2eaf6e30-eab4-4ed5-a989-a6499d756ca1"))
        MyBase.Columns.Add(Me.columnColumnTotalSameAsTextFieldFormat)
        Me.columnColumnTotalSameAsTextFieldFormat.ColumnType = CType(1, ColumnType)
        Me.columnColumnTotalSameAsTextFieldFormat.DBIsRequired = True

        Me.columnCopyFormatToNextColumns = New CCCDataColumn("CopyFormatToNextColumns", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d0b9f50d-42cd-48e1-b823-6307e98f9c12"))
        MyBase.Columns.Add(Me.columnCopyFormatToNextColumns)
        Me.columnCopyFormatToNextColumns.ColumnType = CType(1, ColumnType)
        Me.columnCopyFormatToNextColumns.DBIsRequired = True

        Me.columnDenominatorColumnAggregationTypeID = New CCCDataColumn("DenominatorColumnAggregationTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("6a5538e2-9d58-44ce-9bed-61472d54b315"))
        MyBase.Columns.Add(Me.columnDenominatorColumnAggregationTypeID)
        Me.columnDenominatorColumnAggregationTypeID.ColumnType = CType(1, ColumnType)
        Me.columnDenominatorColumnAggregationTypeID.DBIsRequired = False

        Me.columnDenominatorColumnExpressionText = New CCCDataColumn("DenominatorColumnExpressionText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("759d3985-9822-4d9a-9bc5-55a17bc7dc70"))
        MyBase.Columns.Add(Me.columnDenominatorColumnExpressionText)
        Me.columnDenominatorColumnExpressionText.ColumnType = CType(1, ColumnType)
        Me.columnDenominatorColumnExpressionText.DBIsRequired = False

        Me.columnFieldWidth = New CCCDataColumn("FieldWidth", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("f17ece5d-fb51-44a1-ac3a-ead03ad678d9"))
        MyBase.Columns.Add(Me.columnFieldWidth)
        Me.columnFieldWidth.ColumnType = CType(1, ColumnType)
        Me.columnFieldWidth.DBIsRequired = False

        Me.columnGaugeArrangement = New CCCDataColumn("GaugeArrangement", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("a7cf35fa-5da9-4acc-b649-96339f5e0a02"))
        MyBase.Columns.Add(Me.columnGaugeArrangement)
        Me.columnGaugeArrangement.ColumnType = CType(1, ColumnType)
        Me.columnGaugeArrangement.DBIsRequired = False

        Me.columnGaugeAspectRatio = New CCCDataColumn("GaugeAspectRatio", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("e5afed53-5ecf-4cce-8ff9-cc64c60722db"))
        MyBase.Columns.Add(Me.columnGaugeAspectRatio)
        Me.columnGaugeAspectRatio.ColumnType = CType(1, ColumnType)
        Me.columnGaugeAspectRatio.DBIsRequired = False

        Me.columnGaugeFrameShapeID = New CCCDataColumn("GaugeFrameShapeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1d9c282d-e655-42d7-afda-678abcdba9f3"))
        MyBase.Columns.Add(Me.columnGaugeFrameShapeID)
        Me.columnGaugeFrameShapeID.ColumnType = CType(1, ColumnType)
        Me.columnGaugeFrameShapeID.DBIsRequired = False

        Me.columnGaugeMargin = New CCCDataColumn("GaugeMargin", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("500ebd89-673b-4e94-8c6c-717b4aa0e91b"))
        MyBase.Columns.Add(Me.columnGaugeMargin)
        Me.columnGaugeMargin.ColumnType = CType(1, ColumnType)
        Me.columnGaugeMargin.DBIsRequired = False

        Me.columnGaugeMultiplyScaleLabelsBy = New CCCDataColumn("GaugeMultiplyScaleLabelsBy", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("7131b9e0-cd6c-4894-88b7-3a21382ce9df"))
        MyBase.Columns.Add(Me.columnGaugeMultiplyScaleLabelsBy)
        Me.columnGaugeMultiplyScaleLabelsBy.ColumnType = CType(1, ColumnType)
        Me.columnGaugeMultiplyScaleLabelsBy.DBIsRequired = False

        Me.columnGaugeOffsetY = New CCCDataColumn("GaugeOffsetY", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("721ea15f-63b5-48f0-9a8a-d6294097b2df"))
        MyBase.Columns.Add(Me.columnGaugeOffsetY)
        Me.columnGaugeOffsetY.ColumnType = CType(1, ColumnType)
        Me.columnGaugeOffsetY.DBIsRequired = False

        Me.columnGaugePointerType = New CCCDataColumn("GaugePointerType", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("3f60f2ec-a002-43c5-83cf-f3975003fbfb"))
        MyBase.Columns.Add(Me.columnGaugePointerType)
        Me.columnGaugePointerType.ColumnType = CType(1, ColumnType)
        Me.columnGaugePointerType.DBIsRequired = False

        Me.columnGaugeRadius = New CCCDataColumn("GaugeRadius", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("334ef432-cccc-4e6c-bcae-51d0b84a5d49"))
        MyBase.Columns.Add(Me.columnGaugeRadius)
        Me.columnGaugeRadius.ColumnType = CType(1, ColumnType)
        Me.columnGaugeRadius.DBIsRequired = False

        Me.columnGaugeStartAngle = New CCCDataColumn("GaugeStartAngle", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("394e475c-3045-426f-b292-0afee240c434"))
        MyBase.Columns.Add(Me.columnGaugeStartAngle)
        Me.columnGaugeStartAngle.ColumnType = CType(1, ColumnType)
        Me.columnGaugeStartAngle.DBIsRequired = False

        Me.columnGaugeSweepAngle = New CCCDataColumn("GaugeSweepAngle", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("b092790f-3fea-40ae-9583-e1f354eb18bd"))
        MyBase.Columns.Add(Me.columnGaugeSweepAngle)
        Me.columnGaugeSweepAngle.ColumnType = CType(1, ColumnType)
        Me.columnGaugeSweepAngle.DBIsRequired = False

        Me.columnImageDisplay = New CCCDataColumn("ImageDisplay", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0c4261dc-79dd-46f3-bfb4-088da7b3fc14"))
        MyBase.Columns.Add(Me.columnImageDisplay)
        Me.columnImageDisplay.ColumnType = CType(1, ColumnType)
        Me.columnImageDisplay.DBIsRequired = False
        Me.columnImageDisplay.MaxLength = 50

        Me.columnImageHeight = New CCCDataColumn("ImageHeight", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("c393f9ec-fd6c-480a-826b-0a0669fdbaad"))
        MyBase.Columns.Add(Me.columnImageHeight)
        Me.columnImageHeight.ColumnType = CType(1, ColumnType)
        Me.columnImageHeight.DBIsRequired = False

        Me.columnImageMIMEType = New CCCDataColumn("ImageMIMEType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("204bb3bf-0a1e-43f2-9021-9e66bb77bc6e"))
        MyBase.Columns.Add(Me.columnImageMIMEType)
        Me.columnImageMIMEType.ColumnType = CType(1, ColumnType)
        Me.columnImageMIMEType.DBIsRequired = False
        Me.columnImageMIMEType.MaxLength = 50

        Me.columnIncludeInChartByDefault = New CCCDataColumn("IncludeInChartByDefault", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b5da54fc-1d73-426f-a0c2-b68facf74009"))
        MyBase.Columns.Add(Me.columnIncludeInChartByDefault)
        Me.columnIncludeInChartByDefault.ColumnType = CType(1, ColumnType)
        Me.columnIncludeInChartByDefault.DBIsRequired = True

        Me.columnIsFixed = New CCCDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("38c84a93-571c-458f-b885-498f084d70ad"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(1, ColumnType)
        Me.columnIsFixed.DBIsRequired = True

        Me.columnIsHidden = New CCCDataColumn("IsHidden", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("cfe2fd11-1e99-4bca-8e5e-730ea4c8ede2"))
        MyBase.Columns.Add(Me.columnIsHidden)
        Me.columnIsHidden.ColumnType = CType(1, ColumnType)
        Me.columnIsHidden.DBIsRequired = True

        Me.columnLabelAlignID = New CCCDataColumn("LabelAlignID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("b73eb7a9-168c-4169-8782-c59939645be4"))
        MyBase.Columns.Add(Me.columnLabelAlignID)
        Me.columnLabelAlignID.ColumnType = CType(1, ColumnType)
        Me.columnLabelAlignID.DBIsRequired = False

        Me.columnLabelBackColour = New CCCDataColumn("LabelBackColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("1a4f0ce2-e1ed-4fb4-84c9-b036a72befc7"))
        MyBase.Columns.Add(Me.columnLabelBackColour)
        Me.columnLabelBackColour.ColumnType = CType(1, ColumnType)
        Me.columnLabelBackColour.DBIsRequired = False

        Me.columnLabelFontColour = New CCCDataColumn("LabelFontColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("5101ede4-1307-4556-a627-e36c987cda3e"))
        MyBase.Columns.Add(Me.columnLabelFontColour)
        Me.columnLabelFontColour.ColumnType = CType(1, ColumnType)
        Me.columnLabelFontColour.DBIsRequired = False

        Me.columnLabelFontName = New CCCDataColumn("LabelFontName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("6492e2d7-6db8-47f8-84d0-7d4ce7ecad72"))
        MyBase.Columns.Add(Me.columnLabelFontName)
        Me.columnLabelFontName.ColumnType = CType(1, ColumnType)
        Me.columnLabelFontName.DBIsRequired = False
        Me.columnLabelFontName.MaxLength = 32

        Me.columnLabelFontSize = New CCCDataColumn("LabelFontSize", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("a2f11187-6530-4311-8af6-ee780b3a1189"))
        MyBase.Columns.Add(Me.columnLabelFontSize)
        Me.columnLabelFontSize.ColumnType = CType(1, ColumnType)
        Me.columnLabelFontSize.DBIsRequired = False

        Me.columnLabelIsBold = New CCCDataColumn("LabelIsBold", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c89ea698-f35c-4bd3-9cbf-d2634c70d829"))
        MyBase.Columns.Add(Me.columnLabelIsBold)
        Me.columnLabelIsBold.ColumnType = CType(1, ColumnType)
        Me.columnLabelIsBold.DBIsRequired = True

        Me.columnLabelIsItalic = New CCCDataColumn("LabelIsItalic", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("61df8bfa-7809-4832-8225-17d7530a6938"))
        MyBase.Columns.Add(Me.columnLabelIsItalic)
        Me.columnLabelIsItalic.ColumnType = CType(1, ColumnType)
        Me.columnLabelIsItalic.DBIsRequired = True

        Me.columnLabelIsUnderline = New CCCDataColumn("LabelIsUnderline", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ac60f264-fb05-46d3-898b-393a35162d94"))
        MyBase.Columns.Add(Me.columnLabelIsUnderline)
        Me.columnLabelIsUnderline.ColumnType = CType(1, ColumnType)
        Me.columnLabelIsUnderline.DBIsRequired = True

        Me.columnLabelOrientationID = New CCCDataColumn("LabelOrientationID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("89cd6a95-51ca-49b8-99d7-db1f9b99ef16"))
        MyBase.Columns.Add(Me.columnLabelOrientationID)
        Me.columnLabelOrientationID.ColumnType = CType(1, ColumnType)
        Me.columnLabelOrientationID.DBIsRequired = False

        Me.columnLabelSameAsText = New CCCDataColumn("LabelSameAsText", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6db50038-1933-47d0-adbb-21e9e21ee269"))
        MyBase.Columns.Add(Me.columnLabelSameAsText)
        Me.columnLabelSameAsText.ColumnType = CType(1, ColumnType)
        Me.columnLabelSameAsText.DBIsRequired = True

        Me.columnLabelWidth = New CCCDataColumn("LabelWidth", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("e77ddc3f-8aaf-4233-8bea-556451abdd4c"))
        MyBase.Columns.Add(Me.columnLabelWidth)
        Me.columnLabelWidth.ColumnType = CType(1, ColumnType)
        Me.columnLabelWidth.DBIsRequired = False

        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("5355caa1-5542-4c02-887a-6213f6e4a638"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = False

        Me.columnLinkExpression = New CCCDataColumn("LinkExpression", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ad70fa89-446b-4cc3-9c55-a731726d05cd"))
        MyBase.Columns.Add(Me.columnLinkExpression)
        Me.columnLinkExpression.ColumnType = CType(1, ColumnType)
        Me.columnLinkExpression.DBIsRequired = False

        Me.columnMatrixAggregationTypeID = New CCCDataColumn("MatrixAggregationTypeID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("95a5f2d5-2ccc-4560-859b-e83b2677acfb"))
        MyBase.Columns.Add(Me.columnMatrixAggregationTypeID)
        Me.columnMatrixAggregationTypeID.ColumnType = CType(1, ColumnType)
        Me.columnMatrixAggregationTypeID.DBIsRequired = False

        Me.columnMatrixColumnTypeOrder = New CCCDataColumn("MatrixColumnTypeOrder", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("700e0873-f57a-472c-abb3-fc22fe4d516b"))
        MyBase.Columns.Add(Me.columnMatrixColumnTypeOrder)
        Me.columnMatrixColumnTypeOrder.ColumnType = CType(3, ColumnType)
        Me.columnMatrixColumnTypeOrder.DBIsRequired = False

        Me.columnReportAllocatedSubReportID = New CCCDataColumn("ReportAllocatedSubReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c6cfd3e9-06f7-4475-bb6e-8b819bd17f44"))
        MyBase.Columns.Add(Me.columnReportAllocatedSubReportID)
        Me.columnReportAllocatedSubReportID.ColumnType = CType(5, ColumnType)
        Me.columnReportAllocatedSubReportID.DBIsRequired = False

        Me.columnReportColumnExpressionText = New CCCDataColumn("ReportColumnExpressionText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("31c0a061-105c-4fad-849f-d369cd760fb8"))
        MyBase.Columns.Add(Me.columnReportColumnExpressionText)
        Me.columnReportColumnExpressionText.ColumnType = CType(1, ColumnType)
        Me.columnReportColumnExpressionText.DBIsRequired = False

        Me.columnReportColumnExpressionTextChart = New CCCDataColumn("ReportColumnExpressionTextChart", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("06d77845-253d-4c1a-998c-dd4133f0a8d3"))
        MyBase.Columns.Add(Me.columnReportColumnExpressionTextChart)
        Me.columnReportColumnExpressionTextChart.ColumnType = CType(1, ColumnType)
        Me.columnReportColumnExpressionTextChart.DBIsRequired = False

        Me.columnReportColumnID = New CCCDataColumn("ReportColumnID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e0f40064-4875-4213-9631-997a51e0f07e"))
        MyBase.Columns.Add(Me.columnReportColumnID)
        Me.columnReportColumnID.ColumnType = CType(1, ColumnType)
        Me.columnReportColumnID.DBIsRequired = True
        Me.columnReportColumnID.AllowDBNull = False

        Me.columnReportColumnOrder = New CCCDataColumn("ReportColumnOrder", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("1093a515-f9b0-4c92-b0d7-ebd2da18c2fd"))
        MyBase.Columns.Add(Me.columnReportColumnOrder)
        Me.columnReportColumnOrder.ColumnType = CType(1, ColumnType)
        Me.columnReportColumnOrder.DBIsRequired = True

        Me.columnReportHeadingLevel = New CCCDataColumn("ReportHeadingLevel", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("43ba79df-4e9c-43fe-9942-0c31faba2f6e"))
        MyBase.Columns.Add(Me.columnReportHeadingLevel)
        Me.columnReportHeadingLevel.ColumnType = CType(1, ColumnType)
        Me.columnReportHeadingLevel.DBIsRequired = False

        Me.columnReportID = New CCCDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("57e6438b-0a3c-4a60-8189-f6cb7433c9e2"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = CType(1, ColumnType)
        Me.columnReportID.DBIsRequired = True

        Me.columnReportNavigationID = New CCCDataColumn("ReportNavigationID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("6170d5e4-7164-452c-8af1-26dca7b96412"))
        MyBase.Columns.Add(Me.columnReportNavigationID)
        Me.columnReportNavigationID.ColumnType = CType(1, ColumnType)
        Me.columnReportNavigationID.DBIsRequired = False

        Me.columnScaleRange1Colour = New CCCDataColumn("ScaleRange1Colour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("2c70ba35-3fc3-4684-88fd-2b1f035e1874"))
        MyBase.Columns.Add(Me.columnScaleRange1Colour)
        Me.columnScaleRange1Colour.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange1Colour.DBIsRequired = False

        Me.columnScaleRange1EndValue = New CCCDataColumn("ScaleRange1EndValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("98e42fa2-6988-43c1-9b74-d43cf532278c"))
        MyBase.Columns.Add(Me.columnScaleRange1EndValue)
        Me.columnScaleRange1EndValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange1EndValue.DBIsRequired = False

        Me.columnScaleRange1StartValue = New CCCDataColumn("ScaleRange1StartValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("0ded4bca-1ca4-4297-99fc-d9ce3fe1eb6b"))
        MyBase.Columns.Add(Me.columnScaleRange1StartValue)
        Me.columnScaleRange1StartValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange1StartValue.DBIsRequired = False

        Me.columnScaleRange2Colour = New CCCDataColumn("ScaleRange2Colour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("c096ca80-2c97-4395-a179-cf70bb87bdfe"))
        MyBase.Columns.Add(Me.columnScaleRange2Colour)
        Me.columnScaleRange2Colour.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange2Colour.DBIsRequired = False

        Me.columnScaleRange2EndValue = New CCCDataColumn("ScaleRange2EndValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("eb3e045a-e768-4ec0-b9d4-2c12a86bb8ad"))
        MyBase.Columns.Add(Me.columnScaleRange2EndValue)
        Me.columnScaleRange2EndValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange2EndValue.DBIsRequired = False

        Me.columnScaleRange2StartValue = New CCCDataColumn("ScaleRange2StartValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("4700f1c1-d236-4902-be25-fdc1b0001a68"))
        MyBase.Columns.Add(Me.columnScaleRange2StartValue)
        Me.columnScaleRange2StartValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange2StartValue.DBIsRequired = False

        Me.columnScaleRange3Colour = New CCCDataColumn("ScaleRange3Colour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("0bbc7815-d361-44c1-b252-dc7b93f7d43b"))
        MyBase.Columns.Add(Me.columnScaleRange3Colour)
        Me.columnScaleRange3Colour.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange3Colour.DBIsRequired = False

        Me.columnScaleRange3EndValue = New CCCDataColumn("ScaleRange3EndValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("083281be-3b20-4219-8f8f-e4655c7bcd4d"))
        MyBase.Columns.Add(Me.columnScaleRange3EndValue)
        Me.columnScaleRange3EndValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange3EndValue.DBIsRequired = False

        Me.columnScaleRange3StartValue = New CCCDataColumn("ScaleRange3StartValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("8045e104-8924-433d-94e7-256ae317f8cc"))
        MyBase.Columns.Add(Me.columnScaleRange3StartValue)
        Me.columnScaleRange3StartValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRange3StartValue.DBIsRequired = False

        Me.columnScaleRangeMaximumValue = New CCCDataColumn("ScaleRangeMaximumValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("01e30b92-1be7-4c60-98f3-92e0adc9ee38"))
        MyBase.Columns.Add(Me.columnScaleRangeMaximumValue)
        Me.columnScaleRangeMaximumValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRangeMaximumValue.DBIsRequired = False

        Me.columnScaleRangeMinimumValue = New CCCDataColumn("ScaleRangeMinimumValue", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("3bc9a47b-6abe-4f9d-819e-c078e5f71811"))
        MyBase.Columns.Add(Me.columnScaleRangeMinimumValue)
        Me.columnScaleRangeMinimumValue.ColumnType = CType(1, ColumnType)
        Me.columnScaleRangeMinimumValue.DBIsRequired = False

        Me.columnShortCaption = New CCCDataColumn("ShortCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f6283aa9-017c-4bc9-8544-d4ddbbfa2317"))
        MyBase.Columns.Add(Me.columnShortCaption)
        Me.columnShortCaption.ColumnType = CType(1, ColumnType)
        Me.columnShortCaption.DBIsRequired = False
        Me.columnShortCaption.MaxLength = 128

        Me.columnShowByDefault = New CCCDataColumn("ShowByDefault", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("944bf881-daf5-40e9-9733-2ecdc1cd2226"))
        MyBase.Columns.Add(Me.columnShowByDefault)
        Me.columnShowByDefault.ColumnType = CType(1, ColumnType)
        Me.columnShowByDefault.DBIsRequired = True

        Me.columnTextAlignID = New CCCDataColumn("TextAlignID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("c5f5e491-1d48-4081-a107-ecab4765f875"))
        MyBase.Columns.Add(Me.columnTextAlignID)
        Me.columnTextAlignID.ColumnType = CType(1, ColumnType)
        Me.columnTextAlignID.DBIsRequired = False

        Me.columnTextBackColour = New CCCDataColumn("TextBackColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("28066be4-998a-4ff3-b8a4-d3fe2f7d2c8d"))
        MyBase.Columns.Add(Me.columnTextBackColour)
        Me.columnTextBackColour.ColumnType = CType(1, ColumnType)
        Me.columnTextBackColour.DBIsRequired = False

        Me.columnTextCaseID = New CCCDataColumn("TextCaseID", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("6728cef9-2a13-40ff-b2e7-b543629e9a14"))
        MyBase.Columns.Add(Me.columnTextCaseID)
        Me.columnTextCaseID.ColumnType = CType(1, ColumnType)
        Me.columnTextCaseID.DBIsRequired = False

        Me.columnTextFieldColumnTotalsFormat = New CCCDataColumn("TextFieldColumnTotalsFormat", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("90a544af-ae97-4fc9-924c-cf8e863ff803"))
        MyBase.Columns.Add(Me.columnTextFieldColumnTotalsFormat)
        Me.columnTextFieldColumnTotalsFormat.ColumnType = CType(1, ColumnType)
        Me.columnTextFieldColumnTotalsFormat.DBIsRequired = False
        Me.columnTextFieldColumnTotalsFormat.MaxLength = 128

        Me.columnTextFieldFormat = New CCCDataColumn("TextFieldFormat", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("45a4411d-4b51-4b12-b759-2c5fe6327dc4"))
        MyBase.Columns.Add(Me.columnTextFieldFormat)
        Me.columnTextFieldFormat.ColumnType = CType(1, ColumnType)
        Me.columnTextFieldFormat.DBIsRequired = False
        Me.columnTextFieldFormat.MaxLength = 128

        Me.columnTextFontColour = New CCCDataColumn("TextFontColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("0fb14efc-a716-43cb-ab34-ce55ee232a86"))
        MyBase.Columns.Add(Me.columnTextFontColour)
        Me.columnTextFontColour.ColumnType = CType(1, ColumnType)
        Me.columnTextFontColour.DBIsRequired = False

        Me.columnTextFontName = New CCCDataColumn("TextFontName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("162077bb-e05c-48d7-ac67-25656e419806"))
        MyBase.Columns.Add(Me.columnTextFontName)
        Me.columnTextFontName.ColumnType = CType(1, ColumnType)
        Me.columnTextFontName.DBIsRequired = False
        Me.columnTextFontName.MaxLength = 32

        Me.columnTextFontSize = New CCCDataColumn("TextFontSize", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("2b1d6252-6814-475a-89dd-97bc3717b27e"))
        MyBase.Columns.Add(Me.columnTextFontSize)
        Me.columnTextFontSize.ColumnType = CType(1, ColumnType)
        Me.columnTextFontSize.DBIsRequired = False

        Me.columnTextIsBold = New CCCDataColumn("TextIsBold", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("5ad95989-ce8a-4aec-bda7-b6094b3f8c6d"))
        MyBase.Columns.Add(Me.columnTextIsBold)
        Me.columnTextIsBold.ColumnType = CType(1, ColumnType)
        Me.columnTextIsBold.DBIsRequired = True

        Me.columnTextIsItalic = New CCCDataColumn("TextIsItalic", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4160c738-467b-4dab-97f4-79ba327eae84"))
        MyBase.Columns.Add(Me.columnTextIsItalic)
        Me.columnTextIsItalic.ColumnType = CType(1, ColumnType)
        Me.columnTextIsItalic.DBIsRequired = True

        Me.columnTextIsUnderline = New CCCDataColumn("TextIsUnderline", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a4a44ea1-e83e-4a89-8d2e-13074ccf94e4"))
        MyBase.Columns.Add(Me.columnTextIsUnderline)
        Me.columnTextIsUnderline.ColumnType = CType(1, ColumnType)
        Me.columnTextIsUnderline.DBIsRequired = True

        Me.columnTreatDivideByZeroAs0 = New CCCDataColumn("TreatDivideByZeroAs0", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("8454ad76-49e7-43d2-8d3e-5208c391266d"))
        MyBase.Columns.Add(Me.columnTreatDivideByZeroAs0)
        Me.columnTreatDivideByZeroAs0.ColumnType = CType(1, ColumnType)
        Me.columnTreatDivideByZeroAs0.DBIsRequired = False

        Me.columnValueShowAs = New CCCDataColumn("ValueShowAs", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("c5551454-1fb9-4f34-9168-6b28c36ac422"))
        MyBase.Columns.Add(Me.columnValueShowAs)
        Me.columnValueShowAs.ColumnType = CType(1, ColumnType)
        Me.columnValueShowAs.DBIsRequired = False
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Report_Column", New System.Data.DataColumn() {Me.columnReportColumnID}, True))

        Me.columnMatrixColumnTypeOrder.Expression = "IIf([MatrixAggregationTypeID] = 0, 0,IIf([MatrixAggregationTypeID] = 8, 1, 2))"
        Me.InitVars()

    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Report_ColumnRow(builder)
    End Function


    Public Function FindByReportColumnID(ByVal ReportColumnID As System.Guid) As CCC_Report_ColumnRow
        Return CType(Me.Rows.Find(New Object() {ReportColumnID}), CCC_Report_ColumnRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_Report_ColumnToCCC_Report() As System.Guid
        Get
            Return New System.Guid("ed4f1d8a-4434-47b4-b91c-48cd7c0c393d")
        End Get
    End Property
End Class
