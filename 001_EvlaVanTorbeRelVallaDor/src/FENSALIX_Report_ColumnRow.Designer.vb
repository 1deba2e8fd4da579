Option Strict Off
Option Explicit On

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_Report_ColumnRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_ColumnDataTable)
    Implements VallaDor.ICCCAvailableColumn

    Private _ColumntoCopyFrom As FENSALIX_Report_ColumnRow

    Private m_dstLookupDataSource As FENSALIXDataSourceDataSet = Nothing

    Private m_blnHasAttemptedToLocateLookupDataSource As Boolean = False

    Private m_GaugeShapeRow As FENSALIX_Report_GaugeShapeRow

    Private m_DataSourceColumn As FENSALIX_DataSource_ColumnRow

    Public Shared LinkPostFix As String = "xxxLinkExpression"

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property AutoAdjustFieldWidth() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.AutoAdjustFieldWidthColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AutoAdjustFieldWidthColumn, value)
        End Set
    End Property

    Public Property CanAdjustFieldWidth() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.CanAdjustFieldWidthColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CanAdjustFieldWidthColumn, value)
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    Public Property ChartAggregationCustomExpressionText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChartAggregationCustomExpressionTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartAggregationCustomExpressionTextColumn, value)
        End Set
    End Property

    Public Property ChartAggregationTypeID() As System.Nullable(Of VallaDor.AggregateFunction)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(Me.GetItemData(Me.Table.ChartAggregationTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartAggregationTypeIDColumn, value)
        End Set
    End Property

    Public Property ChartCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChartCaptionColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartCaptionColumn, value)
        End Set
    End Property

    Public Property ChartColour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ChartColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartColourColumn, value)
        End Set
    End Property

    Public Property ChartColumnGaugeTypeID() As System.Nullable(Of VallaDor.ChartColumnGaugeType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ChartColumnGaugeType))(Me.GetItemData(Me.Table.ChartColumnGaugeTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartColumnGaugeTypeIDColumn, value)
        End Set
    End Property

    Public Property ChartDataMarkerTypeID() As System.Nullable(Of VallaDor.ChartDataMarkerType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ChartDataMarkerType))(Me.GetItemData(Me.Table.ChartDataMarkerTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartDataMarkerTypeIDColumn, value)
        End Set
    End Property

    Public Property ChartDisplayAsSeriesGroup() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ChartDisplayAsSeriesGroupColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartDisplayAsSeriesGroupColumn, value)
        End Set
    End Property

    Public Property ChartShowDataAsLine() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ChartShowDataAsLineColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartShowDataAsLineColumn, value)
        End Set
    End Property

    Public Property ChartShowPieLabelAsPercentage() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ChartShowPieLabelAsPercentageColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChartShowPieLabelAsPercentageColumn, value)
        End Set
    End Property

    Public Property CodeDataType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDataTypeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CodeDataTypeColumn, value)
        End Set
    End Property

    Public Property ColumnAggregationTypeID() As System.Nullable(Of VallaDor.AggregateFunction)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(Me.GetItemData(Me.Table.ColumnAggregationTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnAggregationTypeIDColumn, value)
        End Set
    End Property

    Public Property ColumnExpressionText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnExpressionTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnExpressionTextColumn, value)
        End Set
    End Property

    Public Property ColumnExpressionType() As System.Nullable(Of VallaDor.ColumnType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ColumnType))(Me.GetItemData(Me.Table.ColumnExpressionTypeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnExpressionTypeColumn, value)
        End Set
    End Property

    Public Property ColumnTotalAggregationCustomExpressionText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnTotalAggregationCustomExpressionTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnTotalAggregationCustomExpressionTextColumn, value)
        End Set
    End Property

    Public Property ColumnTotalAggregationTypeID() As System.Nullable(Of VallaDor.AggregateFunction)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(Me.GetItemData(Me.Table.ColumnTotalAggregationTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnTotalAggregationTypeIDColumn, value)
        End Set
    End Property

    Public Property ColumnTotalSameAsTextFieldFormat() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ColumnTotalSameAsTextFieldFormatColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnTotalSameAsTextFieldFormatColumn, value)
        End Set
    End Property

    Public Property CopyFormatToNextColumns() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.CopyFormatToNextColumnsColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CopyFormatToNextColumnsColumn, value)
        End Set
    End Property

    Public Property DenominatorColumnAggregationTypeID() As System.Nullable(Of VallaDor.AggregateFunction)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(Me.GetItemData(Me.Table.DenominatorColumnAggregationTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DenominatorColumnAggregationTypeIDColumn, value)
        End Set
    End Property

    Public Property DenominatorColumnExpressionText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DenominatorColumnExpressionTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DenominatorColumnExpressionTextColumn, value)
        End Set
    End Property

    Public Property FieldWidth() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.FieldWidthColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldWidthColumn, value)
        End Set
    End Property

    Public Property GaugeArrangement() As System.Nullable(Of VallaDor.GaugeArrangement)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.GaugeArrangement))(Me.GetItemData(Me.Table.GaugeArrangementColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeArrangementColumn, value)
        End Set
    End Property

    Public Property GaugeAspectRatio() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.GaugeAspectRatioColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeAspectRatioColumn, value)
        End Set
    End Property

    Public Property GaugeFrameShapeID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.GaugeFrameShapeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeFrameShapeIDColumn, value)
        End Set
    End Property

    Public Property GaugeMargin() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeMarginColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeMarginColumn, value)
        End Set
    End Property

    Public Property GaugeMultiplyScaleLabelsBy() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.GaugeMultiplyScaleLabelsByColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeMultiplyScaleLabelsByColumn, value)
        End Set
    End Property

    Public Property GaugeOffsetY() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeOffsetYColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeOffsetYColumn, value)
        End Set
    End Property

    Public Property GaugePointerType() As System.Nullable(Of VallaDor.GaugePointerType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.GaugePointerType))(Me.GetItemData(Me.Table.GaugePointerTypeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugePointerTypeColumn, value)
        End Set
    End Property

    Public Property GaugeRadius() As System.Nullable(Of Byte)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Byte))(Me.GetItemData(Me.Table.GaugeRadiusColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeRadiusColumn, value)
        End Set
    End Property

    Public Property GaugeStartAngle() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeStartAngleColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeStartAngleColumn, value)
        End Set
    End Property

    Public Property GaugeSweepAngle() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.GaugeSweepAngleColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GaugeSweepAngleColumn, value)
        End Set
    End Property

    Public Property ImageDisplay() As System.Nullable(Of VallaDor.ImageDisplay)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ImageDisplay))(Me.GetItemData(Me.Table.ImageDisplayColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImageDisplayColumn, value)
        End Set
    End Property

    Public Property ImageHeight() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ImageHeightColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImageHeightColumn, value)
        End Set
    End Property

    Public Property ImageMIMEType() As System.Nullable(Of VallaDor.ImageMIMEType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ImageMIMEType))(Me.GetItemData(Me.Table.ImageMIMETypeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ImageMIMETypeColumn, value)
        End Set
    End Property

    Public Property IncludeInChartByDefault() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IncludeInChartByDefaultColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IncludeInChartByDefaultColumn, value)
        End Set
    End Property

    Public Property IsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property IsHidden() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsHiddenColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsHiddenColumn, value)
        End Set
    End Property

    Public Property LabelAlignID() As System.Nullable(Of VallaDor.TextAlign)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TextAlign))(Me.GetItemData(Me.Table.LabelAlignIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelAlignIDColumn, value)
        End Set
    End Property

    Public Property LabelBackColour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.LabelBackColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelBackColourColumn, value)
        End Set
    End Property

    Public Property LabelFontColour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.LabelFontColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontColourColumn, value)
        End Set
    End Property

    Public Property LabelFontName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LabelFontNameColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontNameColumn, value)
        End Set
    End Property

    Public Property LabelFontSize() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.LabelFontSizeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontSizeColumn, value)
        End Set
    End Property

    Public Property LabelIsBold() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsBoldColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsBoldColumn, value)
        End Set
    End Property

    Public Property LabelIsItalic() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsItalicColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsItalicColumn, value)
        End Set
    End Property

    Public Property LabelIsUnderline() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsUnderlineColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsUnderlineColumn, value)
        End Set
    End Property

    Public Property LabelOrientationID() As System.Nullable(Of VallaDor.TextOrientation)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TextOrientation))(Me.GetItemData(Me.Table.LabelOrientationIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelOrientationIDColumn, value)
        End Set
    End Property

    Public Property LabelSameAsText() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelSameAsTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelSameAsTextColumn, value)
        End Set
    End Property

    Public Property LabelWidth() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.LabelWidthColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelWidthColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property LinkExpression() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkExpressionColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkExpressionColumn, value)
        End Set
    End Property

    Public Property MatrixAggregationTypeID() As System.Nullable(Of VallaDor.AggregateFunction)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.AggregateFunction))(Me.GetItemData(Me.Table.MatrixAggregationTypeIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.MatrixAggregationTypeIDColumn, value)
        End Set
    End Property

    Public Property MatrixColumnTypeOrder() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.MatrixColumnTypeOrderColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.MatrixColumnTypeOrderColumn, value)
        End Set
    End Property

    Public Property ReportAllocatedSubReportID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ReportAllocatedSubReportIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportAllocatedSubReportIDColumn, value)
        End Set
    End Property

    Public Property ReportColumnExpressionText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportColumnExpressionTextColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnExpressionTextColumn, value)
        End Set
    End Property

    Public Property ReportColumnExpressionTextChart() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportColumnExpressionTextChartColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnExpressionTextChartColumn, value)
        End Set
    End Property

    Public Property ReportColumnID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ReportColumnIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnIDColumn, value)
        End Set
    End Property

    Public Property ReportColumnOrder() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.ReportColumnOrderColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportColumnOrderColumn, value)
        End Set
    End Property

    Public Property ReportHeadingLevel() As System.Nullable(Of Byte)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Byte))(Me.GetItemData(Me.Table.ReportHeadingLevelColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportHeadingLevelColumn, value)
        End Set
    End Property

    Public Property ReportID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ReportIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
        End Set
    End Property

    Public Property ReportNavigationID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ReportNavigationIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportNavigationIDColumn, value)
        End Set
    End Property

    Public Property ScaleRange1Colour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ScaleRange1ColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange1ColourColumn, value)
        End Set
    End Property

    Public Property ScaleRange1EndValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange1EndValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange1EndValueColumn, value)
        End Set
    End Property

    Public Property ScaleRange1StartValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange1StartValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange1StartValueColumn, value)
        End Set
    End Property

    Public Property ScaleRange2Colour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ScaleRange2ColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange2ColourColumn, value)
        End Set
    End Property

    Public Property ScaleRange2EndValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange2EndValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange2EndValueColumn, value)
        End Set
    End Property

    Public Property ScaleRange2StartValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange2StartValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange2StartValueColumn, value)
        End Set
    End Property

    Public Property ScaleRange3Colour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ScaleRange3ColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange3ColourColumn, value)
        End Set
    End Property

    Public Property ScaleRange3EndValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange3EndValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange3EndValueColumn, value)
        End Set
    End Property

    Public Property ScaleRange3StartValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRange3StartValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRange3StartValueColumn, value)
        End Set
    End Property

    Public Property ScaleRangeMaximumValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRangeMaximumValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRangeMaximumValueColumn, value)
        End Set
    End Property

    Public Property ScaleRangeMinimumValue() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.ScaleRangeMinimumValueColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ScaleRangeMinimumValueColumn, value)
        End Set
    End Property

    Public Property ShortCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ShortCaptionColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ShortCaptionColumn, value)
        End Set
    End Property

    Public Property ShowByDefault() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ShowByDefaultColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ShowByDefaultColumn, value)
        End Set
    End Property

    Public Property TextAlignID() As System.Nullable(Of VallaDor.TextAlign)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TextAlign))(Me.GetItemData(Me.Table.TextAlignIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextAlignIDColumn, value)
        End Set
    End Property

    Public Property TextBackColour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.TextBackColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextBackColourColumn, value)
        End Set
    End Property

    Public Property TextCaseID() As System.Nullable(Of VallaDor.TextCase)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TextCase))(Me.GetItemData(Me.Table.TextCaseIDColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextCaseIDColumn, value)
        End Set
    End Property

    Public Property TextFieldColumnTotalsFormat() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFieldColumnTotalsFormatColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFieldColumnTotalsFormatColumn, value)
        End Set
    End Property

    Public Property TextFieldFormat() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFieldFormatColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFieldFormatColumn, value)
        End Set
    End Property

    Public Property TextFontColour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.TextFontColourColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontColourColumn, value)
        End Set
    End Property

    Public Property TextFontName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFontNameColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontNameColumn, value)
        End Set
    End Property

    Public Property TextFontSize() As System.Nullable(Of Short)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.TextFontSizeColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontSizeColumn, value)
        End Set
    End Property

    Public Property TextIsBold() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsBoldColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsBoldColumn, value)
        End Set
    End Property

    Public Property TextIsItalic() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsItalicColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsItalicColumn, value)
        End Set
    End Property

    Public Property TextIsUnderline() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsUnderlineColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsUnderlineColumn, value)
        End Set
    End Property

    Public Property TreatDivideByZeroAs0() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TreatDivideByZeroAs0Column))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TreatDivideByZeroAs0Column, value)
        End Set
    End Property

    Public Property ValueShowAs() As System.Nullable(Of VallaDor.ReportColumnShowAs)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.ReportColumnShowAs))(Me.GetItemData(Me.Table.ValueShowAsColumn))
        End Get
        Set
            VallaDor.CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValueShowAsColumn, value)
        End Set
    End Property

    Public Property ColumntoCopyFrom() As FENSALIX_Report_ColumnRow
        Get
            Return Me._ColumntoCopyFrom
        End Get
        Set
            Me._ColumntoCopyFrom = value
        End Set
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsReportColumnExpressionTextSet As Boolean Implements VallaDor.ICCCAvailableColumn.IsReportColumnExpressionTextSet
        Get
            Return Me.IsReportColumnExpressionTextSet
        End Get
    End Property

    Public Function FindLookupDataSource() As FENSALIXDataSourceDataSet
        Return Me.FindLookupDataSource(False)
    End Function

    Public Function FindLookupDataSourceMainDataSource() As FENSALIXDataSourceDataSet
        Dim RowSource As FENSALIXReportDataSet = CType(Me.Table.DataSet, FENSALIXReportDataSet)
        Return VallaDor.CCCMetaData.FindDataSource(RowSource.ReportRow.DataSourceID.GetValueOrDefault(), Me.Table.UserProps)
    End Function

    Public Function FindLookupDataSource(ByVal ForceLoadDataSource As Boolean) As FENSALIXDataSourceDataSet

        If (Not m_blnHasAttemptedToLocateLookupDataSource OrElse ForceLoadDataSource) Then
            If ((Me.ColumnExpressionType.HasValue) AndAlso (Me.ColumnExpressionType.Value = ColumnType.DBColumn)) Then

                Dim ParentDataSource As FENSALIXDataSourceDataSet = FindLookupDataSourceMainDataSource()
                If (ParentDataSource IsNot Nothing) Then
                    Dim ColumnRow As FENSALIX_DataSource_ColumnRow = ParentDataSource.Columns.FindByDataSourceColumnName(Me.ColumnExpressionText)
                    If (ColumnRow IsNot Nothing) Then
                        If (((ColumnRow.LookupType Is Nothing OrElse ColumnRow.LookupType = VallaDor.LookupType.UseLookupDataSource) _
                            AndAlso (Len(ColumnRow.LookupDataSourceColumnName) > 0)) _
                            AndAlso (Len(ColumnRow.LookupDataSourceName) > 0)) Then

                            m_dstLookupDataSource = VallaDor.CCCMetaData.FindLookupDataSource(ColumnRow)

                        Else

                            m_dstLookupDataSource = Nothing

                        End If
                    Else
                        m_dstLookupDataSource = Nothing
                    End If
                Else
                    m_dstLookupDataSource = Nothing
                End If

            Else
                m_dstLookupDataSource = Nothing
            End If

        End If
        m_blnHasAttemptedToLocateLookupDataSource = True
        Return m_dstLookupDataSource
    End Function

    Public ReadOnly Property IsReportColumnExpressionTextApplicable() As Boolean
        Get
            If (0 < Len(Me.LookupDataSourceColumnName)) AndAlso (0 < Len(Me.LookupDataSourceName)) Then

                    Dim ReportDataSet As FENSALIXReportDataSet = TryCast(Me.Table.DataSet, FENSALIXReportDataSet)
                    If (ReportDataSet IsNot Nothing) Then
                        Dim result As FENSALIXDataSourceDataSet = Nothing
                        Using Transaction As VallaDor.FENSALIXTransactionScope = ReportDataSet.CreateTransactionScope()
                            result = Me.FindLookupDataSource()
                            Transaction.Complete()
                        End Using
                        If (result Is Nothing) AndAlso (0 < Len(ReportDataSet.DataSourceDefinition.DataSourceRow.DatabaseName)) Then
                            Dim OriginalDatabaseConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(ReportDataSet.DataSourceDefinition.DataSourceRow.DatabaseName)
                            If (OriginalDatabaseConnectInfo IsNot Nothing) Then
                                Using Transaction As New VallaDor.FENSALIXTransactionScope(OriginalDatabaseConnectInfo, VallaDor.DataAccess.TransactionScopeOption.Suppress)
                                    result = Me.FindLookupDataSource(True)
                                    Transaction.Complete()
                                End Using
                            End If
                        End If
                        Return (result IsNot Nothing)
                    End If

                    Return (Me.FindLookupDataSource() IsNot Nothing)

            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property IsReportColumnExpressionTextSet() As Boolean
        Get
            Return (0 < Len(GetReportColumnExpressionText) AndAlso IsReportColumnExpressionTextApplicable)
        End Get
    End Property

    Public ReadOnly Property GetReportColumnExpressionText() As String
        Get
            If UseSnapshotIDDefaultExpressionText Then
                Return "[_FENSALIX_DataSource_OfflineInfo].[SnapshotDate]"
            Else
                Return ReportColumnExpressionText
            End If
        End Get
    End Property

    Public ReadOnly Property IsReportColumnExpressionTextChartSet() As Boolean
        Get
            Return (0 < Len(GetReportColumnExpressionTextChart) AndAlso IsReportColumnExpressionTextSet)
        End Get
    End Property

    Public ReadOnly Property GetReportColumnExpressionTextChart() As String
        Get
            If UseSnapshotIDDefaultExpressionText Then
                Return "[_FENSALIX_DataSource_OfflineInfo].[SnapshotDate]"
            Else
                Return ReportColumnExpressionTextChart
            End If
        End Get
    End Property

    Public Function FindReportGaugeShape() As FENSALIX_Report_GaugeShapeRow
        If (Not (Me.GaugeFrameShapeID) Is Nothing) Then
            If ((Me.m_GaugeShapeRow Is Nothing) _
                        OrElse (Me.m_GaugeShapeRow.GaugeShapeID <> Me.GaugeFrameShapeID.Value)) Then
                Me.m_GaugeShapeRow = FENSALIX_Report_GaugeShapeDataTable.FindGaugeShapeRow(Me.GaugeFrameShapeID.Value)
            End If
        ElseIf (Not (Me.Table.Columns.Contains("GaugeFrameShape"))) Then
            Me.m_GaugeShapeRow = Nothing
        End If
        Return Me.m_GaugeShapeRow
    End Function

    Private Function FindDataSourceColumn() As FENSALIX_DataSource_ColumnRow
        If ((Me.m_DataSourceColumn Is Nothing) _
                    OrElse (Me.m_DataSourceColumn.DataSourceColumnName <> Me.ColumnExpressionText)) Then

            Me.m_DataSourceColumn = Me.Table.FindDataSourceColumnDefinition(Me)
        End If
        Return Me.m_DataSourceColumn
    End Function

    Public ReadOnly Property IsReportColumn As Boolean Implements VallaDor.ICCCAvailableColumn.IsReportColumn
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property AlternativeCaption As String Implements VallaDor.ICCCAvailableColumn.AlternativeCaption
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_AutoAdjustFieldWidth As Boolean? Implements VallaDor.ICCCAvailableColumn.AutoAdjustFieldWidth
        Get
            Return Me.AutoAdjustFieldWidth
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_CanAdjustFieldWidth As Boolean? Implements VallaDor.ICCCAvailableColumn.CanAdjustFieldWidth
        Get
            Return Me.CanAdjustFieldWidth
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_Caption As String Implements VallaDor.ICCCAvailableColumn.Caption
        Get
            Return Me.Caption
        End Get
    End Property

    Private ReadOnly Property ChartColumnType As String Implements VallaDor.ICCCAvailableColumn.ChartColumnType
        Get
            Return GetChartColumnType(Me.ChartAggregationTypeID)
        End Get
    End Property

    Private ReadOnly Property MatrixColumnType As String Implements VallaDor.ICCCAvailableColumn.MatrixColumnType
        Get
            Return GetMatrixColumnType(Me.MatrixAggregationTypeID)
        End Get
    End Property

    Private Shared Function GetMatrixColumnType(ByVal MatrixAggregationTypeID As AggregateFunction?) As String
        If (MatrixAggregationTypeID IsNot Nothing) Then
            If (MatrixAggregationTypeID = AggregateFunction.GroupBy) Then
                Return "GroupBy"
            ElseIf (MatrixAggregationTypeID = AggregateFunction.Pivot) Then
                Return "Pivot"
            Else
                Return "Stat"
            End If
        Else
            Return ""
        End If
    End Function

    Private Shared Function GetChartColumnType(ByVal ChartAggregationTypeID As AggregateFunction?) As String
        If (ChartAggregationTypeID IsNot Nothing) Then

            If (ChartAggregationTypeID = AggregateFunction.GroupBy) Then
                Return "X"
            Else
                Return "Y"
            End If
        Else
            Return ""
        End If
    End Function

    Private ReadOnly Property ICCCAvailableColumn_CodeDataType As String Implements VallaDor.ICCCAvailableColumn.CodeDataType
        Get
            If (Me.ColumnExpressionType.GetValueOrDefault() = ColumnType.Percentage) Then
                Return "System.Decimal"
            Else

                Return Me.CodeDataType
            End If
        End Get
    End Property

    Private ReadOnly Property UICodeDataType As String Implements VallaDor.ICCCAvailableColumn.UICodeDataType
        Get
            If (Me.ColumnExpressionType.GetValueOrDefault() = ColumnType.Percentage) Then
                Return "System.Decimal"
            Else

                Return Me.CodeDataType
            End If
        End Get
    End Property

    Private ReadOnly Property ColumnCategoryText As String Implements VallaDor.ICCCAvailableColumn.ColumnCategoryText
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                If (0 < Len(DatasourceColumnDefinitionRow.ColumnCategoryText)) Then
                    Return DatasourceColumnDefinitionRow.ColumnCategoryText
                ElseIf (DatasourceColumnDefinitionRow.IsPrimaryKey.GetValueOrDefault()) Then
                    Return "Unique Key"
                ElseIf (DatasourceColumnDefinitionRow.IsDescriptionColumn.GetValueOrDefault()) Then
                    Return " Description Columns"
                ElseIf (DatasourceColumnDefinitionRow.ShouldShowByDefault.GetValueOrDefault()) Then
                    Return " Show By Default Columns"
                Else
                    Return "Other"
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property ColumnName As String Implements VallaDor.ICCCAvailableColumn.ColumnName
        Get
            Return Caption
        End Get
    End Property

    Private ReadOnly Property ColumnOrder As Short? Implements VallaDor.ICCCAvailableColumn.ColumnOrder
        Get
            Return Me.ReportColumnOrder
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnTotalAggregationTypeID As AggregateFunction? Implements VallaDor.ICCCAvailableColumn.ColumnTotalAggregationTypeID
        Get
            Return Me.ColumnTotalAggregationTypeID
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnAggregationTypeID As AggregateFunction? Implements VallaDor.ICCCAvailableColumn.ColumnAggregationTypeID
        Get
            Return Me.ColumnAggregationTypeID
        End Get
    End Property

    Private ReadOnly Property ColumnWidth As Integer? Implements VallaDor.ICCCAvailableColumn.ColumnWidth
        Get
            Return Me.FieldWidth
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnType As ColumnType? Implements VallaDor.ICCCAvailableColumn.ColumnType
        Get
            Return Me.ColumnExpressionType
        End Get
    End Property

    Private ReadOnly Property DataSourceID As System.Guid? Implements VallaDor.ICCCAvailableColumn.DataSourceID
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property UseSnapshotIDDefaultExpressionText() As Boolean
        Get
            Return ((Me.IsVisible AndAlso String.Equals(ColumnExpressionText, FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase)) AndAlso Len(ReportColumnExpressionText) = 0)
        End Get
    End Property

    Private ReadOnly Property DateTimeOptions As DateTimeOptions? Implements VallaDor.ICCCAvailableColumn.DateTimeOptions
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If (DatasourceColumnDefinitionRow IsNot Nothing) Then
                If (Me.UseSnapshotIDDefaultExpressionText) Then
                    Return VallaDor.DateTimeOptions.DateOnly
                Else
                    Return DatasourceColumnDefinitionRow.DateTimeOptions
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property DBIsRequired As Boolean? Implements VallaDor.ICCCAvailableColumn.DBIsRequired
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property DefaultValue As String Implements VallaDor.ICCCAvailableColumn.DefaultValue
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property DescriptiveText As String Implements VallaDor.ICCCAvailableColumn.DescriptiveText
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                If (0 < Len(DatasourceColumnDefinitionRow.DescriptiveText)) Then
                    Return FENSALIXStringLibrary.WrapLines(DatasourceColumnDefinitionRow.DescriptiveText)
                End If
            End If
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property EnumName As String Implements VallaDor.ICCCAvailableColumn.EnumName
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property IsAutoNumber As Boolean? Implements VallaDor.ICCCAvailableColumn.IsAutoNumber
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IsCompressed As Boolean? Implements VallaDor.ICCCAvailableColumn.IsCompressed
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IsDescriptionColumn As Boolean? Implements VallaDor.ICCCAvailableColumn.IsDescriptionColumn
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IsEditable As Boolean Implements VallaDor.ICCCAvailableColumn.IsEditable
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsFixed As Boolean Implements VallaDor.ICCCAvailableColumn.IsFixed
        Get
            Return Me.IsFixed.GetValueOrDefault()
        End Get
    End Property

    Private ReadOnly Property IsPrimaryKey As Boolean? Implements VallaDor.ICCCAvailableColumn.IsPrimaryKey
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IsRequiredField As Boolean? Implements VallaDor.ICCCAvailableColumn.IsRequiredField
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IsVisible As Boolean Implements VallaDor.ICCCAvailableColumn.IsVisible
        Get

            If ((Not (Me.IsHidden Is Nothing)) AndAlso Me.IsHidden.Value) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelAlignID As TextAlign? Implements VallaDor.ICCCAvailableColumn.LabelAlignID
        Get
            If (((FENSALIXBlankLibrary.NoBlank(Of TextAlign?)(Me.LabelAlignID, VallaDor.TextAlign.Left) = VallaDor.TextAlign.Left) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.NoBlank(Of TextAlign?)(Me.ColumntoCopyFrom.LabelAlignID, VallaDor.TextAlign.Left) = VallaDor.TextAlign.Left)) Then

                Return Me.ColumntoCopyFrom.LabelAlignID
            Else
                Return Me.LabelAlignID
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelBackColour As Integer? Implements VallaDor.ICCCAvailableColumn.LabelBackColour
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.LabelBackColour) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.LabelBackColour))) Then

                Return Me.ColumntoCopyFrom.LabelBackColour
            Else
                Return Me.LabelBackColour
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelFontColour As Integer? Implements VallaDor.ICCCAvailableColumn.LabelFontColour
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.LabelFontColour) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.LabelFontColour))) Then

                Return Me.ColumntoCopyFrom.LabelFontColour
            Else
                Return Me.LabelFontColour
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelFontName As String Implements VallaDor.ICCCAvailableColumn.LabelFontName
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.LabelFontName) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.LabelFontName))) Then

                Return Me.ColumntoCopyFrom.LabelFontName
            Else
                Return Me.LabelFontName
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelFontSize As Short? Implements VallaDor.ICCCAvailableColumn.LabelFontSize
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.LabelFontSize) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.LabelFontSize))) Then

                Return Me.ColumntoCopyFrom.LabelFontSize
            Else
                Return Me.LabelFontSize
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelIsBold As Boolean? Implements VallaDor.ICCCAvailableColumn.LabelIsBold
        Get
            If (Not (Me.LabelIsBold.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.LabelIsBold
            Else
                Return Me.LabelIsBold
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelIsItalic As Boolean? Implements VallaDor.ICCCAvailableColumn.LabelIsItalic
        Get
            If (Not (Me.LabelIsItalic.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.LabelIsItalic
            Else
                Return Me.LabelIsItalic
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelIsUnderline As Boolean? Implements VallaDor.ICCCAvailableColumn.LabelIsUnderline
        Get
            If (Not (Me.LabelIsUnderline.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.LabelIsUnderline
            Else
                Return Me.LabelIsUnderline
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelOrientationID As TextOrientation? Implements VallaDor.ICCCAvailableColumn.LabelOrientationID
        Get
            If (((FENSALIXBlankLibrary.NoBlank(Of TextOrientation?)(Me.LabelOrientationID, VallaDor.TextOrientation.Horizontal) = VallaDor.TextOrientation.Horizontal) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.NoBlank(Of TextOrientation?)(Me.ColumntoCopyFrom.LabelOrientationID, VallaDor.TextOrientation.Horizontal) = VallaDor.TextOrientation.Horizontal)) Then

                Return Me.ColumntoCopyFrom.LabelOrientationID
            Else
                Return Me.LabelOrientationID
            End If
        End Get
    End Property

    Public ReadOnly Property LookupDataSourceColumnName As String Implements VallaDor.ICCCAvailableColumn.LookupDataSourceColumnName
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                Return DatasourceColumnDefinitionRow.LookupDataSourceColumnName
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LookupDataSourceName As String Implements VallaDor.ICCCAvailableColumn.LookupDataSourceName
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                Return DatasourceColumnDefinitionRow.LookupDataSourceName
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LookupDataViewID As System.Guid? Implements VallaDor.ICCCAvailableColumn.LookupDataViewID
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                Return DatasourceColumnDefinitionRow.LookupDataViewID
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LookupDatabaseLogicalName As String Implements VallaDor.ICCCAvailableColumn.LookupDatabaseLogicalName
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                Return DatasourceColumnDefinitionRow.LookupDatabaseLogicalName
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LookupType As LookupType? Implements VallaDor.ICCCAvailableColumn.LookupType
        Get
            Dim AvailableColumn As ICCCAvailableColumn = Me.FindDataSourceColumn()
            If ((AvailableColumn IsNot Nothing) AndAlso (AvailableColumn.LookupType IsNot Nothing)) Then
                Return AvailableColumn.LookupType
            ElseIf ((Me.LookupDataSourceName IsNot Nothing) AndAlso (Me.LookupDataSourceColumnName IsNot Nothing)) Then
                Return VallaDor.LookupType.UseLookupDataSource
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property MaxTextLength As Short? Implements VallaDor.ICCCAvailableColumn.MaxTextLength
        Get
            Dim DatasourceColumnDefinitionRow As FENSALIX_DataSource_ColumnRow = Me.FindDataSourceColumn()
            If ((Not (DatasourceColumnDefinitionRow) Is Nothing)) Then
                Return DatasourceColumnDefinitionRow.MaxTextLength
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property PermissionsRequired As Boolean Implements VallaDor.ICCCAvailableColumn.PermissionsRequired
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property PermissionLookupField_Column As String Implements VallaDor.ICCCAvailableColumn.PermissionLookupField_Column
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property PermissionLookupField_Database As String Implements VallaDor.ICCCAvailableColumn.PermissionLookupField_Database
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property PermissionLookupField_Table As String Implements VallaDor.ICCCAvailableColumn.PermissionLookupField_Table
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property RangeMaxValue As String Implements VallaDor.ICCCAvailableColumn.RangeMaxValue
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property RangeMinValue As String Implements VallaDor.ICCCAvailableColumn.RangeMinValue
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ShouldShowByDefault As Boolean? Implements VallaDor.ICCCAvailableColumn.ShouldShowByDefault
        Get
            Return Me.ShowByDefault
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextAlignID As TextAlign? Implements VallaDor.ICCCAvailableColumn.TextAlignID
        Get
            If (((FENSALIXBlankLibrary.NoBlank(Of TextAlign?)(Me.TextAlignID, VallaDor.TextAlign.Left) = VallaDor.TextAlign.Left) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.NoBlank(Of TextAlign?)(Me.ColumntoCopyFrom.TextAlignID, VallaDor.TextAlign.Left) = VallaDor.TextAlign.Left)) Then

                Return Me.ColumntoCopyFrom.TextAlignID
            Else
                Return Me.TextAlignID
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextBackColour As Integer? Implements VallaDor.ICCCAvailableColumn.TextBackColour
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.TextBackColour) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.TextBackColour))) Then

                Return Me.ColumntoCopyFrom.TextBackColour
            Else
                Return Me.TextBackColour
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextCaseID As TextCase? Implements VallaDor.ICCCAvailableColumn.TextCaseID
        Get
            If (((FENSALIXBlankLibrary.NoBlank(Of TextCase?)(Me.TextCaseID, VallaDor.TextCase.NoCaseEnforced) = VallaDor.TextCase.NoCaseEnforced) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.NoBlank(Of TextCase?)(Me.ColumntoCopyFrom.TextCaseID, VallaDor.TextCase.NoCaseEnforced) = VallaDor.TextCase.NoCaseEnforced)) Then

                Return Me.ColumntoCopyFrom.TextCaseID
            Else
                Return Me.TextCaseID
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFieldFormat As String Implements VallaDor.ICCCAvailableColumn.TextFieldFormat
        Get
            Return Me.TextFieldFormat
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFontColour As Integer? Implements VallaDor.ICCCAvailableColumn.TextFontColour
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.TextFontColour) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.TextFontColour))) Then

                Return Me.ColumntoCopyFrom.TextFontColour
            Else
                Return Me.TextFontColour
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFontName As String Implements VallaDor.ICCCAvailableColumn.TextFontName
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.TextFontName) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.TextFontName))) Then

                Return Me.ColumntoCopyFrom.TextFontName
            Else
                Return Me.TextFontName
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFontSize As Short? Implements VallaDor.ICCCAvailableColumn.TextFontSize
        Get
            If ((FENSALIXBlankLibrary.IsBlank(Me.TextFontSize) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) _
                        AndAlso Not (FENSALIXBlankLibrary.IsBlank(Me.ColumntoCopyFrom.TextFontSize))) Then

                Return Me.ColumntoCopyFrom.TextFontSize
            Else
                Return Me.TextFontSize
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextIsBold As Boolean? Implements VallaDor.ICCCAvailableColumn.TextIsBold
        Get
            If (Not (Me.TextIsBold.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.TextIsBold
            Else
                Return Me.TextIsBold
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextIsItalic As Boolean? Implements VallaDor.ICCCAvailableColumn.TextIsItalic
        Get
            If (Not (Me.TextIsItalic.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.TextIsItalic
            Else
                Return Me.TextIsItalic
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextIsUnderline As Boolean? Implements VallaDor.ICCCAvailableColumn.TextIsUnderline
        Get
            If (Not (Me.TextIsUnderline.GetValueOrDefault()) AndAlso (Me.ColumntoCopyFrom IsNot Nothing)) Then
                Return Me.ColumntoCopyFrom.TextIsUnderline
            Else
                Return Me.TextIsUnderline
            End If
        End Get
    End Property

    Public ReadOnly Property IsRequiredScreenContext As String Implements VallaDor.ICCCAvailableColumn.IsRequiredScreenContext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsHiddenScreenContext As String Implements VallaDor.ICCCAvailableColumn.IsHiddenScreenContext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsReadOnlyScreenContext As String Implements VallaDor.ICCCAvailableColumn.IsReadOnlyScreenContext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ValidationRegex As String Implements VallaDor.ICCCAvailableColumn.ValidationRegex
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ValidationRegexMessage As String Implements VallaDor.ICCCAvailableColumn.ValidationRegexMessage
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ValidationRegexEnforcementLevel As EnforcementLevel? Implements VallaDor.ICCCAvailableColumn.ValidationRegexEnforcementLevel
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ValidationRegexRuleType As ValidationRuleType? Implements VallaDor.ICCCAvailableColumn.ValidationRegexRuleType
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IncludeInChartByDefault() As Boolean Implements VallaDor.ICCCAvailableColumn.IncludeInChartByDefault
        Get

            If Not Me.ChartAggregationTypeID Is Nothing Then
                Return Me.IncludeInChartByDefault.GetValueOrDefault()
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property ShouldIncludeInSQLByDefault() As Boolean Implements VallaDor.ICCCAvailableColumn.ShouldIncludeInSQLByDefault
        Get
            Return (Me.IsHidden.GetValueOrDefault() AndAlso (Not Me.ShowByDefault.GetValueOrDefault() AndAlso (Me.ReportColumnOrder.GetValueOrDefault() = -1)))
        End Get
    End Property

    Public Sub SetColumnAsHiddenButIncludeInSQLByDefault()
        With Me.Table

            .IsHiddenColumn.ReadOnly = False
            Me.IsHidden = True

            .ShowByDefaultColumn.ReadOnly = False
            Me.ShowByDefault = False

            .ReportColumnOrderColumn.ReadOnly = False
            Me.ReportColumnOrder = -1

            .IncludeInChartByDefaultColumn.ReadOnly = False
            Me.IncludeInChartByDefault = True
        End With
    End Sub

    Private ReadOnly Property UseOfflineOrOnlineData As DataToUse? Implements VallaDor.ICCCAvailableColumn.UseOfflineOrOnlineData
        Get
            Return Nothing
        End Get
    End Property

    Public Function FindIndicatorIconsInOrder(IsOnChart As Boolean) As FENSALIX_Report_Column_IndicatorIconRow()
        Dim ReportDataSet As FENSALIXReportDataSet = TryCast(Me.Table.DataSet, FENSALIXReportDataSet)

        If (ReportDataSet IsNot Nothing) AndAlso (ReportDataSet.Report.Count = 1) Then
            Try
                Dim result As FENSALIX_Report_Column_IndicatorIconRow() = (From r As FENSALIX_Report_Column_IndicatorIconRow In ReportDataSet.Column_IndicatorIcon
                                                                      Where (r.ReportID.GetValueOrDefault() = ReportDataSet.ReportRow.ReportID.Value) _
                                                                                AndAlso (r.ReportColumnID.Value = Me.ReportColumnID.Value) _
                                                                                AndAlso (r.IsOnChart.GetValueOrDefault() = IsOnChart)
                                                                      Order By r.MinValue).ToArray()
                Return result
            Catch ex As Exception
                Return New FENSALIX_Report_Column_IndicatorIconRow(-1) {}
            End Try
        Else
            Return New FENSALIX_Report_Column_IndicatorIconRow(-1) {}
        End If
    End Function

    Default Public ReadOnly Property HasIndicatorIconsSet(IsOnChart As Boolean) As Boolean
        Get
            Return (Me.FindIndicatorIconsInOrder(IsOnChart).Length > 0)
        End Get
    End Property

    Public Sub ClearIndicatorIconsForColumn(IsOnChart As Boolean)
        For Each row As FENSALIX_Report_Column_IndicatorIconRow In Me.FindIndicatorIconsInOrder(IsOnChart)
            row.Delete()
        Next
    End Sub

    Public ReadOnly Property UseIndicatorIcon() As Boolean Implements VallaDor.ICCCAvailableColumn.UseIndicatorIcon
        Get
            Return False
        End Get
    End Property

    Public Function GetColumnNameForLink() As String
        Return CCCRDLLibrary.CleanColumnName(Me.Caption & LinkPostFix)
    End Function

End Class
