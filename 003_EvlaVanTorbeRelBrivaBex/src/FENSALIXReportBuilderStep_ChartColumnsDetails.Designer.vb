<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_ChartColumnsDetails
    Inherits FENSALIXReportBuilderStep_ChartColumnsDetailsInner

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cboChartAxis_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_ChartColumnsDetails))
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.FENSALIX_Report_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CaptionProResourceField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ChartCaptionProResourceField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldChartAggregationTypeID = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblChartAxis = New System.Windows.Forms.Label()
        Me.cboChartAxis = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.ReportAllocatedSubReportIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnEditPercentage = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.pnlGaugeType = New System.Windows.Forms.Panel()
        Me.optGaugeTypeIndicator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optGaugeTypeLinear = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optGaugeTypeRadial = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblGaugeType = New System.Windows.Forms.Label()
        Me.ChartAggregationCustomExpressionTextFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pnlGauges = New System.Windows.Forms.Panel()
        Me.grpLinearGaugeShape = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.GaugeMarginFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optLinearCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLinearVertical = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLinearHorizontal = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.GaugeAspectRatioFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pnlScaleRanges = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPanel(Me.components)
        Me.lblThresholdColour = New System.Windows.Forms.Label()
        Me.clrThresholdColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.ScaleRangeThresholdValueFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField4 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FensalixColourPicker1 = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.FensalixField5 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField3 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixColourPicker2 = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FensalixField2 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpRadialGaugeShape = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.GaugeOffsetFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.opt90NE = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.opt90NW = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.opt180 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.opt360 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.GaugeRadialStartAngleFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.GaugeRadialSweepAngleFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.GaugeRadiusFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.GaugeFrameShapeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.GaugePointerTypeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpGaugeArrangement = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.optGaugeScale = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optGaugeSubGauge = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optGaugeSeparateGauge = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.ScaleRangeMinFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ScaleRangeMaxFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.GaugeMultiplyFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblMainColour = New System.Windows.Forms.Label()
        Me.clrMainColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.ChartShowPieLabelAsPercentageFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ChartShowDataAsLineFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pnlCharts = New System.Windows.Forms.Panel()
        Me.fldMarkerType = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.clrChartColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.fldIncludeByDefault = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagGeneral = New Janus.Windows.UI.Tab.UITabPage()
        Me.ChartDisplayAsSeriesGroupFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.tabIndicatorIcons = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixIndicatorSelectionPanel1 = New EvlaVan.TorbeRel.BrivaBex.CCCIndicatorSelectionPanel()
        CType(Me.FENSALIX_Report_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChartAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSettings.SuspendLayout()
        Me.pnlGaugeType.SuspendLayout()
        Me.pnlGauges.SuspendLayout()
        CType(Me.grpLinearGaugeShape, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLinearGaugeShape.SuspendLayout()
        Me.pnlScaleRanges.SuspendLayout()
        CType(Me.grpRadialGaugeShape, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRadialGaugeShape.SuspendLayout()
        CType(Me.grpGaugeArrangement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGaugeArrangement.SuspendLayout()
        Me.pnlCharts.SuspendLayout()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.pagGeneral.SuspendLayout()
        Me.tabIndicatorIcons.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 551)
        Me.DetailsToolbar.Size = New System.Drawing.Size(603, 38)
        Me.DetailsToolbar.TabIndex = 15
        '
        'FENSALIX_Report_ColumnDataTableBindingSource
        '
        Me.FENSALIX_Report_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Report_ColumnDataTable)
        '
        'CaptionProResourceField
        '
        Me.CaptionProResourceField.AutoWidth = False
        Me.CaptionProResourceField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "Caption", True))
        Me.CaptionProResourceField.IsReadOnlyOverride = True
        Me.CaptionProResourceField.Location = New System.Drawing.Point(6, 6)
        Me.CaptionProResourceField.Name = "CaptionProResourceField"
        Me.CaptionProResourceField.Size = New System.Drawing.Size(551, 23)
        Me.CaptionProResourceField.TabIndex = 0
        '
        'ChartCaptionProResourceField
        '
        Me.ChartCaptionProResourceField.AutoWidth = False
        Me.ChartCaptionProResourceField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartCaption", True))
        Me.ChartCaptionProResourceField.Location = New System.Drawing.Point(6, 33)
        Me.ChartCaptionProResourceField.Name = "ChartCaptionProResourceField"
        Me.ChartCaptionProResourceField.Size = New System.Drawing.Size(551, 23)
        Me.ChartCaptionProResourceField.TabIndex = 1
        '
        'fldChartAggregationTypeID
        '
        Me.fldChartAggregationTypeID.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.Combo
        Me.fldChartAggregationTypeID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartAggregationTypeID", True))
        Me.fldChartAggregationTypeID.LabelWidth = 162
        Me.fldChartAggregationTypeID.Location = New System.Drawing.Point(1, 4)
        Me.fldChartAggregationTypeID.Name = "fldChartAggregationTypeID"
        Me.fldChartAggregationTypeID.Size = New System.Drawing.Size(266, 21)
        Me.fldChartAggregationTypeID.TabIndex = 2
        '
        'lblChartAxis
        '
        Me.lblChartAxis.AutoSize = True
        Me.lblChartAxis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChartAxis.Location = New System.Drawing.Point(4, 63)
        Me.lblChartAxis.Name = "lblChartAxis"
        Me.lblChartAxis.Size = New System.Drawing.Size(34, 13)
        Me.lblChartAxis.TabIndex = 0
        Me.lblChartAxis.Text = "Axis:"
        '
        'cboChartAxis
        '
        cboChartAxis_DesignTimeLayout.LayoutString = resources.GetString("cboChartAxis_DesignTimeLayout.LayoutString")
        Me.cboChartAxis.DesignTimeLayout = cboChartAxis_DesignTimeLayout
        Me.cboChartAxis.Location = New System.Drawing.Point(166, 61)
        Me.cboChartAxis.Name = "cboChartAxis"
        Me.cboChartAxis.SelectedIndex = -1
        Me.cboChartAxis.SelectedItem = Nothing
        Me.cboChartAxis.Size = New System.Drawing.Size(50, 21)
        Me.cboChartAxis.TabIndex = 1
        '
        'pnlSettings
        '
        Me.pnlSettings.BackColor = System.Drawing.Color.Transparent
        Me.pnlSettings.Controls.Add(Me.ReportAllocatedSubReportIDFensalixField)
        Me.pnlSettings.Controls.Add(Me.btnEditPercentage)
        Me.pnlSettings.Controls.Add(Me.pnlGaugeType)
        Me.pnlSettings.Controls.Add(Me.ChartAggregationCustomExpressionTextFensalixField)
        Me.pnlSettings.Controls.Add(Me.fldChartAggregationTypeID)
        Me.pnlSettings.Controls.Add(Me.pnlGauges)
        Me.pnlSettings.Location = New System.Drawing.Point(3, 84)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(589, 435)
        Me.pnlSettings.TabIndex = 4
        '
        'ReportAllocatedSubReportIDFensalixField
        '
        Me.ReportAllocatedSubReportIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportAllocatedSubReportIDFensalixField.CaptionOverride = "Drill-through Report"
        Me.ReportAllocatedSubReportIDFensalixField.ColumnNameForBinding = "ReportAllocatedSubReportID"
        Me.ReportAllocatedSubReportIDFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.ReportAllocatedSubReportIDFensalixField.CustomFindButtonToolTipText = "Click to assign a Drill-through Report to this Report Column"
        Me.ReportAllocatedSubReportIDFensalixField.FindButtonIsEnabledOverride = True
        Me.ReportAllocatedSubReportIDFensalixField.Location = New System.Drawing.Point(4, 63)
        Me.ReportAllocatedSubReportIDFensalixField.Name = "ReportAllocatedSubReportIDFensalixField"
        Me.ReportAllocatedSubReportIDFensalixField.ShowFindButtonOverride = True
        Me.ReportAllocatedSubReportIDFensalixField.Size = New System.Drawing.Size(579, 23)
        Me.ReportAllocatedSubReportIDFensalixField.TabIndex = 65
        '
        'btnEditPercentage
        '
        Me.btnEditPercentage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditPercentage.Location = New System.Drawing.Point(560, 1)
        Me.btnEditPercentage.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.Name = "btnEditPercentage"
        Me.btnEditPercentage.Size = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnEditPercentage.TabIndex = 64
        Me.btnEditPercentage.Text = ""
        '
        'pnlGaugeType
        '
        Me.pnlGaugeType.Controls.Add(Me.optGaugeTypeIndicator)
        Me.pnlGaugeType.Controls.Add(Me.optGaugeTypeLinear)
        Me.pnlGaugeType.Controls.Add(Me.optGaugeTypeRadial)
        Me.pnlGaugeType.Controls.Add(Me.lblGaugeType)
        Me.pnlGaugeType.Location = New System.Drawing.Point(1, 27)
        Me.pnlGaugeType.Name = "pnlGaugeType"
        Me.pnlGaugeType.Size = New System.Drawing.Size(269, 36)
        Me.pnlGaugeType.TabIndex = 63
        '
        'optGaugeTypeIndicator
        '
        Me.optGaugeTypeIndicator.Location = New System.Drawing.Point(201, 7)
        Me.optGaugeTypeIndicator.Name = "optGaugeTypeIndicator"
        Me.optGaugeTypeIndicator.Size = New System.Drawing.Size(66, 20)
        Me.optGaugeTypeIndicator.TabIndex = 3
        Me.optGaugeTypeIndicator.Text = "Indicator"
        '
        'optGaugeTypeLinear
        '
        Me.optGaugeTypeLinear.Location = New System.Drawing.Point(140, 7)
        Me.optGaugeTypeLinear.Name = "optGaugeTypeLinear"
        Me.optGaugeTypeLinear.Size = New System.Drawing.Size(55, 20)
        Me.optGaugeTypeLinear.TabIndex = 2
        Me.optGaugeTypeLinear.Text = "Linear"
        '
        'optGaugeTypeRadial
        '
        Me.optGaugeTypeRadial.Location = New System.Drawing.Point(79, 7)
        Me.optGaugeTypeRadial.Name = "optGaugeTypeRadial"
        Me.optGaugeTypeRadial.Size = New System.Drawing.Size(55, 20)
        Me.optGaugeTypeRadial.TabIndex = 1
        Me.optGaugeTypeRadial.Text = "Radial"
        '
        'lblGaugeType
        '
        Me.lblGaugeType.AutoSize = True
        Me.lblGaugeType.Location = New System.Drawing.Point(2, 10)
        Me.lblGaugeType.Name = "lblGaugeType"
        Me.lblGaugeType.Size = New System.Drawing.Size(69, 13)
        Me.lblGaugeType.TabIndex = 0
        Me.lblGaugeType.Text = "Gauge Type:"
        '
        'ChartAggregationCustomExpressionTextFensalixField
        '
        Me.ChartAggregationCustomExpressionTextFensalixField.CaptionOverride = "Expression"
        Me.ChartAggregationCustomExpressionTextFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartAggregationCustomExpressionText", True))
        Me.ChartAggregationCustomExpressionTextFensalixField.LabelWidth = 70
        Me.ChartAggregationCustomExpressionTextFensalixField.Location = New System.Drawing.Point(273, 4)
        Me.ChartAggregationCustomExpressionTextFensalixField.Name = "ChartAggregationCustomExpressionTextFensalixField"
        Me.ChartAggregationCustomExpressionTextFensalixField.Size = New System.Drawing.Size(281, 21)
        Me.ChartAggregationCustomExpressionTextFensalixField.TabIndex = 11
        '
        'pnlGauges
        '
        Me.pnlGauges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGauges.Controls.Add(Me.grpLinearGaugeShape)
        Me.pnlGauges.Controls.Add(Me.pnlScaleRanges)
        Me.pnlGauges.Controls.Add(Me.grpRadialGaugeShape)
        Me.pnlGauges.Controls.Add(Me.GaugeFrameShapeFensalixField)
        Me.pnlGauges.Controls.Add(Me.GaugePointerTypeFensalixField)
        Me.pnlGauges.Controls.Add(Me.grpGaugeArrangement)
        Me.pnlGauges.Controls.Add(Me.ScaleRangeMinFensalixField)
        Me.pnlGauges.Controls.Add(Me.ScaleRangeMaxFensalixField)
        Me.pnlGauges.Controls.Add(Me.GaugeMultiplyFensalixField)
        Me.pnlGauges.Controls.Add(Me.lblMainColour)
        Me.pnlGauges.Controls.Add(Me.clrMainColour)
        Me.pnlGauges.Location = New System.Drawing.Point(1, 104)
        Me.pnlGauges.Name = "pnlGauges"
        Me.pnlGauges.Size = New System.Drawing.Size(586, 327)
        Me.pnlGauges.TabIndex = 10
        '
        'grpLinearGaugeShape
        '
        Me.grpLinearGaugeShape.BindableValue = Nothing
        Me.grpLinearGaugeShape.Controls.Add(Me.GaugeMarginFensalixField)
        Me.grpLinearGaugeShape.Controls.Add(Me.optLinearCustom)
        Me.grpLinearGaugeShape.Controls.Add(Me.optLinearVertical)
        Me.grpLinearGaugeShape.Controls.Add(Me.optLinearHorizontal)
        Me.grpLinearGaugeShape.Controls.Add(Me.GaugeAspectRatioFensalixField)
        Me.grpLinearGaugeShape.Location = New System.Drawing.Point(318, 7)
        Me.grpLinearGaugeShape.Name = "grpLinearGaugeShape"
        Me.grpLinearGaugeShape.Size = New System.Drawing.Size(264, 153)
        Me.grpLinearGaugeShape.TabIndex = 11
        Me.grpLinearGaugeShape.Text = "Linear Gauge Scale Options"
        '
        'GaugeMarginFensalixField
        '
        Me.GaugeMarginFensalixField.CaptionOverride = "Margin"
        Me.GaugeMarginFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeMargin", True))
        Me.GaugeMarginFensalixField.LabelWidth = 80
        Me.GaugeMarginFensalixField.Location = New System.Drawing.Point(6, 102)
        Me.GaugeMarginFensalixField.Name = "GaugeMarginFensalixField"
        Me.GaugeMarginFensalixField.Size = New System.Drawing.Size(129, 21)
        Me.GaugeMarginFensalixField.TabIndex = 7
        Me.GaugeMarginFensalixField.Tag = ControlExtensionProperites3
        '
        'optLinearCustom
        '
        Me.optLinearCustom.Location = New System.Drawing.Point(129, 26)
        Me.optLinearCustom.Name = "optLinearCustom"
        Me.optLinearCustom.Size = New System.Drawing.Size(69, 23)
        Me.optLinearCustom.TabIndex = 4
        Me.optLinearCustom.Text = "Custom"
        '
        'optLinearVertical
        '
        Me.optLinearVertical.BackColor = System.Drawing.Color.Transparent
        Me.optLinearVertical.Image = CType(resources.GetObject("optLinearVertical.Image"), System.Drawing.Image)
        Me.optLinearVertical.ImageSize = New System.Drawing.Size(35, 35)
        Me.optLinearVertical.Location = New System.Drawing.Point(9, 56)
        Me.optLinearVertical.Name = "optLinearVertical"
        Me.optLinearVertical.Size = New System.Drawing.Size(111, 35)
        Me.optLinearVertical.TabIndex = 1
        Me.optLinearVertical.Text = "Vertical"
        '
        'optLinearHorizontal
        '
        Me.optLinearHorizontal.BackColor = System.Drawing.Color.Transparent
        Me.optLinearHorizontal.Image = CType(resources.GetObject("optLinearHorizontal.Image"), System.Drawing.Image)
        Me.optLinearHorizontal.ImageSize = New System.Drawing.Size(35, 35)
        Me.optLinearHorizontal.Location = New System.Drawing.Point(9, 20)
        Me.optLinearHorizontal.Name = "optLinearHorizontal"
        Me.optLinearHorizontal.Size = New System.Drawing.Size(111, 35)
        Me.optLinearHorizontal.TabIndex = 0
        Me.optLinearHorizontal.Text = "Horizontal"
        '
        'GaugeAspectRatioFensalixField
        '
        Me.GaugeAspectRatioFensalixField.CaptionOverride = "Aspect Ratio"
        Me.GaugeAspectRatioFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeAspectRatio", True))
        Me.GaugeAspectRatioFensalixField.LabelWidth = 80
        Me.GaugeAspectRatioFensalixField.Location = New System.Drawing.Point(126, 49)
        Me.GaugeAspectRatioFensalixField.Name = "GaugeAspectRatioFensalixField"
        Me.GaugeAspectRatioFensalixField.RangeMaxValueOverride = "360"
        Me.GaugeAspectRatioFensalixField.RangeMinValueOverride = "0"
        Me.GaugeAspectRatioFensalixField.Size = New System.Drawing.Size(125, 21)
        Me.GaugeAspectRatioFensalixField.TabIndex = 5
        '
        'pnlScaleRanges
        '
        Me.pnlScaleRanges.Controls.Add(Me.lblThresholdColour)
        Me.pnlScaleRanges.Controls.Add(Me.clrThresholdColour)
        Me.pnlScaleRanges.Controls.Add(Me.ScaleRangeThresholdValueFensalixField)
        Me.pnlScaleRanges.Controls.Add(Me.Label8)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixField1)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixField4)
        Me.pnlScaleRanges.Controls.Add(Me.Label1)
        Me.pnlScaleRanges.Controls.Add(Me.Label9)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixColourPicker1)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixField5)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixField3)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixColourPicker2)
        Me.pnlScaleRanges.Controls.Add(Me.Label7)
        Me.pnlScaleRanges.Controls.Add(Me.Label4)
        Me.pnlScaleRanges.Controls.Add(Me.FensalixField2)
        Me.pnlScaleRanges.Location = New System.Drawing.Point(4, 231)
        Me.pnlScaleRanges.Name = "pnlScaleRanges"
        Me.pnlScaleRanges.Size = New System.Drawing.Size(579, 93)
        Me.pnlScaleRanges.TabIndex = 28
        '
        'lblThresholdColour
        '
        Me.lblThresholdColour.BackColor = System.Drawing.Color.Transparent
        Me.lblThresholdColour.Location = New System.Drawing.Point(4, 2)
        Me.lblThresholdColour.Name = "lblThresholdColour"
        Me.lblThresholdColour.Size = New System.Drawing.Size(94, 21)
        Me.lblThresholdColour.TabIndex = 13
        Me.lblThresholdColour.Text = "Scale range 1:"
        Me.lblThresholdColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clrThresholdColour
        '
        Me.clrThresholdColour.BackColor = System.Drawing.Color.Transparent
        Me.clrThresholdColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange1Colour", True))
        Me.clrThresholdColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrThresholdColour.Location = New System.Drawing.Point(426, 2)
        Me.clrThresholdColour.Name = "clrThresholdColour"
        Me.clrThresholdColour.Size = New System.Drawing.Size(130, 30)
        Me.clrThresholdColour.TabIndex = 17
        Me.clrThresholdColour.Value = CType(0, System.Nullable(Of Integer))
        '
        'ScaleRangeThresholdValueFensalixField
        '
        Me.ScaleRangeThresholdValueFensalixField.CaptionOverride = "Start"
        Me.ScaleRangeThresholdValueFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange1StartValue", True))
        Me.ScaleRangeThresholdValueFensalixField.LabelWidth = 40
        Me.ScaleRangeThresholdValueFensalixField.Location = New System.Drawing.Point(119, 3)
        Me.ScaleRangeThresholdValueFensalixField.Name = "ScaleRangeThresholdValueFensalixField"
        Me.ScaleRangeThresholdValueFensalixField.Size = New System.Drawing.Size(123, 21)
        Me.ScaleRangeThresholdValueFensalixField.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(381, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Colour:"
        '
        'FensalixField1
        '
        Me.FensalixField1.CaptionOverride = "End"
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange1EndValue", True))
        Me.FensalixField1.LabelWidth = 40
        Me.FensalixField1.Location = New System.Drawing.Point(248, 3)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(123, 21)
        Me.FensalixField1.TabIndex = 15
        '
        'FensalixField4
        '
        Me.FensalixField4.CaptionOverride = "End"
        Me.FensalixField4.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange3EndValue", True))
        Me.FensalixField4.LabelWidth = 40
        Me.FensalixField4.Location = New System.Drawing.Point(248, 63)
        Me.FensalixField4.Name = "FensalixField4"
        Me.FensalixField4.Size = New System.Drawing.Size(123, 21)
        Me.FensalixField4.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(381, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Colour:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(4, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 21)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Scale range 3:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FensalixColourPicker1
        '
        Me.FensalixColourPicker1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixColourPicker1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange2Colour", True))
        Me.FensalixColourPicker1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixColourPicker1.Location = New System.Drawing.Point(426, 32)
        Me.FensalixColourPicker1.Name = "FensalixColourPicker1"
        Me.FensalixColourPicker1.Size = New System.Drawing.Size(130, 30)
        Me.FensalixColourPicker1.TabIndex = 22
        Me.FensalixColourPicker1.Value = CType(0, System.Nullable(Of Integer))
        '
        'FensalixField5
        '
        Me.FensalixField5.CaptionOverride = "Start"
        Me.FensalixField5.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange3StartValue", True))
        Me.FensalixField5.LabelWidth = 40
        Me.FensalixField5.Location = New System.Drawing.Point(119, 63)
        Me.FensalixField5.Name = "FensalixField5"
        Me.FensalixField5.Size = New System.Drawing.Size(123, 21)
        Me.FensalixField5.TabIndex = 24
        '
        'FensalixField3
        '
        Me.FensalixField3.CaptionOverride = "Start"
        Me.FensalixField3.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange2StartValue", True))
        Me.FensalixField3.LabelWidth = 40
        Me.FensalixField3.Location = New System.Drawing.Point(119, 33)
        Me.FensalixField3.Name = "FensalixField3"
        Me.FensalixField3.Size = New System.Drawing.Size(123, 21)
        Me.FensalixField3.TabIndex = 19
        '
        'FensalixColourPicker2
        '
        Me.FensalixColourPicker2.BackColor = System.Drawing.Color.Transparent
        Me.FensalixColourPicker2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange3Colour", True))
        Me.FensalixColourPicker2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixColourPicker2.Location = New System.Drawing.Point(426, 62)
        Me.FensalixColourPicker2.Name = "FensalixColourPicker2"
        Me.FensalixColourPicker2.Size = New System.Drawing.Size(130, 30)
        Me.FensalixColourPicker2.TabIndex = 27
        Me.FensalixColourPicker2.Value = CType(0, System.Nullable(Of Integer))
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(4, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 21)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Scale range 2:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(381, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Colour:"
        '
        'FensalixField2
        '
        Me.FensalixField2.CaptionOverride = "End"
        Me.FensalixField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRange2EndValue", True))
        Me.FensalixField2.LabelWidth = 40
        Me.FensalixField2.Location = New System.Drawing.Point(248, 33)
        Me.FensalixField2.Name = "FensalixField2"
        Me.FensalixField2.Size = New System.Drawing.Size(123, 21)
        Me.FensalixField2.TabIndex = 20
        '
        'grpRadialGaugeShape
        '
        Me.grpRadialGaugeShape.BindableValue = Nothing
        Me.grpRadialGaugeShape.Controls.Add(Me.GaugeOffsetFensalixField)
        Me.grpRadialGaugeShape.Controls.Add(Me.Label3)
        Me.grpRadialGaugeShape.Controls.Add(Me.optCustom)
        Me.grpRadialGaugeShape.Controls.Add(Me.opt90NE)
        Me.grpRadialGaugeShape.Controls.Add(Me.opt90NW)
        Me.grpRadialGaugeShape.Controls.Add(Me.opt180)
        Me.grpRadialGaugeShape.Controls.Add(Me.opt360)
        Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadialStartAngleFensalixField)
        Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadialSweepAngleFensalixField)
        Me.grpRadialGaugeShape.Controls.Add(Me.GaugeRadiusFensalixField)
        Me.grpRadialGaugeShape.Location = New System.Drawing.Point(318, 7)
        Me.grpRadialGaugeShape.Name = "grpRadialGaugeShape"
        Me.grpRadialGaugeShape.Size = New System.Drawing.Size(264, 219)
        Me.grpRadialGaugeShape.TabIndex = 12
        Me.grpRadialGaugeShape.Text = "Radial Gauge Scale Options"
        '
        'GaugeOffsetFensalixField
        '
        Me.GaugeOffsetFensalixField.CaptionOverride = "Offset"
        Me.GaugeOffsetFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeOffsetY", True))
        Me.GaugeOffsetFensalixField.LabelWidth = 80
        Me.GaugeOffsetFensalixField.Location = New System.Drawing.Point(6, 191)
        Me.GaugeOffsetFensalixField.Name = "GaugeOffsetFensalixField"
        Me.GaugeOffsetFensalixField.Size = New System.Drawing.Size(129, 23)
        Me.GaugeOffsetFensalixField.TabIndex = 10
        Me.GaugeOffsetFensalixField.Tag = ControlExtensionProperites1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(141, 169)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "(Default: 36)"
        '
        'optCustom
        '
        Me.optCustom.Location = New System.Drawing.Point(129, 26)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(69, 23)
        Me.optCustom.TabIndex = 4
        Me.optCustom.Text = "Custom"
        '
        'opt90NE
        '
        Me.opt90NE.BackColor = System.Drawing.Color.Transparent
        Me.opt90NE.Image = CType(resources.GetObject("opt90NE.Image"), System.Drawing.Image)
        Me.opt90NE.ImageSize = New System.Drawing.Size(35, 35)
        Me.opt90NE.Location = New System.Drawing.Point(9, 92)
        Me.opt90NE.Name = "opt90NE"
        Me.opt90NE.Size = New System.Drawing.Size(98, 35)
        Me.opt90NE.TabIndex = 2
        Me.opt90NE.Text = "90 dial NE "
        '
        'opt90NW
        '
        Me.opt90NW.BackColor = System.Drawing.Color.Transparent
        Me.opt90NW.Image = CType(resources.GetObject("opt90NW.Image"), System.Drawing.Image)
        Me.opt90NW.ImageSize = New System.Drawing.Size(35, 35)
        Me.opt90NW.Location = New System.Drawing.Point(9, 129)
        Me.opt90NW.Name = "opt90NW"
        Me.opt90NW.Size = New System.Drawing.Size(98, 35)
        Me.opt90NW.TabIndex = 3
        Me.opt90NW.Text = "90 dial NW "
        '
        'opt180
        '
        Me.opt180.BackColor = System.Drawing.Color.Transparent
        Me.opt180.Image = CType(resources.GetObject("opt180.Image"), System.Drawing.Image)
        Me.opt180.ImageSize = New System.Drawing.Size(35, 35)
        Me.opt180.Location = New System.Drawing.Point(9, 56)
        Me.opt180.Name = "opt180"
        Me.opt180.Size = New System.Drawing.Size(98, 35)
        Me.opt180.TabIndex = 1
        Me.opt180.Text = "180 dial"
        '
        'opt360
        '
        Me.opt360.BackColor = System.Drawing.Color.Transparent
        Me.opt360.Image = CType(resources.GetObject("opt360.Image"), System.Drawing.Image)
        Me.opt360.ImageSize = New System.Drawing.Size(35, 35)
        Me.opt360.Location = New System.Drawing.Point(9, 20)
        Me.opt360.Name = "opt360"
        Me.opt360.Size = New System.Drawing.Size(98, 35)
        Me.opt360.TabIndex = 0
        Me.opt360.Text = "360 dial"
        '
        'GaugeRadialStartAngleFensalixField
        '
        Me.GaugeRadialStartAngleFensalixField.CaptionOverride = "Start Angle"
        Me.GaugeRadialStartAngleFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeStartAngle", True))
        Me.GaugeRadialStartAngleFensalixField.LabelWidth = 80
        Me.GaugeRadialStartAngleFensalixField.Location = New System.Drawing.Point(126, 49)
        Me.GaugeRadialStartAngleFensalixField.Name = "GaugeRadialStartAngleFensalixField"
        Me.GaugeRadialStartAngleFensalixField.RangeMaxValueOverride = "360"
        Me.GaugeRadialStartAngleFensalixField.RangeMinValueOverride = "0"
        Me.GaugeRadialStartAngleFensalixField.Size = New System.Drawing.Size(125, 21)
        Me.GaugeRadialStartAngleFensalixField.TabIndex = 5
        '
        'GaugeRadialSweepAngleFensalixField
        '
        Me.GaugeRadialSweepAngleFensalixField.CaptionOverride = "Sweep Angle"
        Me.GaugeRadialSweepAngleFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeSweepAngle", True))
        Me.GaugeRadialSweepAngleFensalixField.LabelWidth = 80
        Me.GaugeRadialSweepAngleFensalixField.Location = New System.Drawing.Point(126, 76)
        Me.GaugeRadialSweepAngleFensalixField.Name = "GaugeRadialSweepAngleFensalixField"
        Me.GaugeRadialSweepAngleFensalixField.RangeMaxValueOverride = "360"
        Me.GaugeRadialSweepAngleFensalixField.RangeMinValueOverride = "0"
        Me.GaugeRadialSweepAngleFensalixField.Size = New System.Drawing.Size(125, 21)
        Me.GaugeRadialSweepAngleFensalixField.TabIndex = 6
        '
        'GaugeRadiusFensalixField
        '
        Me.GaugeRadiusFensalixField.CaptionOverride = "Radius (%)"
        Me.GaugeRadiusFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeRadius", True))
        Me.GaugeRadiusFensalixField.LabelWidth = 80
        Me.GaugeRadiusFensalixField.Location = New System.Drawing.Point(6, 165)
        Me.GaugeRadiusFensalixField.Name = "GaugeRadiusFensalixField"
        Me.GaugeRadiusFensalixField.RangeMaxValueOverride = "100"
        Me.GaugeRadiusFensalixField.RangeMinValueOverride = "0"
        Me.GaugeRadiusFensalixField.Size = New System.Drawing.Size(129, 23)
        Me.GaugeRadiusFensalixField.TabIndex = 7
        '
        'GaugeFrameShapeFensalixField
        '
        Me.GaugeFrameShapeFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeFrameShapeID", True))
        Me.GaugeFrameShapeFensalixField.Location = New System.Drawing.Point(3, 92)
        Me.GaugeFrameShapeFensalixField.Name = "GaugeFrameShapeFensalixField"
        Me.GaugeFrameShapeFensalixField.ShowFindButtonOverride = True
        Me.GaugeFrameShapeFensalixField.Size = New System.Drawing.Size(312, 23)
        Me.GaugeFrameShapeFensalixField.TabIndex = 3
        '
        'GaugePointerTypeFensalixField
        '
        Me.GaugePointerTypeFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugePointerType", True))
        Me.GaugePointerTypeFensalixField.Location = New System.Drawing.Point(3, 119)
        Me.GaugePointerTypeFensalixField.Name = "GaugePointerTypeFensalixField"
        Me.GaugePointerTypeFensalixField.Size = New System.Drawing.Size(265, 23)
        Me.GaugePointerTypeFensalixField.TabIndex = 5
        '
        'grpGaugeArrangement
        '
        Me.grpGaugeArrangement.BindableValue = Nothing
        Me.grpGaugeArrangement.Controls.Add(Me.Label5)
        Me.grpGaugeArrangement.Controls.Add(Me.optGaugeScale)
        Me.grpGaugeArrangement.Controls.Add(Me.optGaugeSubGauge)
        Me.grpGaugeArrangement.Controls.Add(Me.optGaugeSeparateGauge)
        Me.grpGaugeArrangement.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeArrangement", True))
        Me.grpGaugeArrangement.Location = New System.Drawing.Point(6, 7)
        Me.grpGaugeArrangement.Name = "grpGaugeArrangement"
        Me.grpGaugeArrangement.Size = New System.Drawing.Size(309, 50)
        Me.grpGaugeArrangement.TabIndex = 1
        Me.grpGaugeArrangement.Text = "Gauge Arrangement"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label5.Location = New System.Drawing.Point(119, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "(           On previous Gauge       )"
        '
        'optGaugeScale
        '
        Me.optGaugeScale.AutoSize = True
        Me.optGaugeScale.BackColor = System.Drawing.Color.Transparent
        Me.optGaugeScale.ImageSize = New System.Drawing.Size(35, 35)
        Me.optGaugeScale.Location = New System.Drawing.Point(194, 12)
        Me.optGaugeScale.Name = "optGaugeScale"
        Me.optGaugeScale.OptionValue = CType(3, System.Nullable(Of Integer))
        Me.optGaugeScale.Size = New System.Drawing.Size(99, 18)
        Me.optGaugeScale.TabIndex = 3
        Me.optGaugeScale.Text = "Additional Scale "
        '
        'optGaugeSubGauge
        '
        Me.optGaugeSubGauge.AutoSize = True
        Me.optGaugeSubGauge.BackColor = System.Drawing.Color.Transparent
        Me.optGaugeSubGauge.ImageSize = New System.Drawing.Size(35, 35)
        Me.optGaugeSubGauge.Location = New System.Drawing.Point(115, 12)
        Me.optGaugeSubGauge.Name = "optGaugeSubGauge"
        Me.optGaugeSubGauge.OptionValue = CType(2, System.Nullable(Of Integer))
        Me.optGaugeSubGauge.Size = New System.Drawing.Size(73, 18)
        Me.optGaugeSubGauge.TabIndex = 2
        Me.optGaugeSubGauge.Text = "Sub Gauge"
        '
        'optGaugeSeparateGauge
        '
        Me.optGaugeSeparateGauge.AutoSize = True
        Me.optGaugeSeparateGauge.BackColor = System.Drawing.Color.Transparent
        Me.optGaugeSeparateGauge.ImageSize = New System.Drawing.Size(35, 35)
        Me.optGaugeSeparateGauge.Location = New System.Drawing.Point(8, 12)
        Me.optGaugeSeparateGauge.Name = "optGaugeSeparateGauge"
        Me.optGaugeSeparateGauge.OptionValue = CType(1, System.Nullable(Of Integer))
        Me.optGaugeSeparateGauge.Size = New System.Drawing.Size(99, 18)
        Me.optGaugeSeparateGauge.TabIndex = 1
        Me.optGaugeSeparateGauge.Text = "Separate Gauge"
        '
        'ScaleRangeMinFensalixField
        '
        Me.ScaleRangeMinFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRangeMinimumValue", True))
        Me.ScaleRangeMinFensalixField.Location = New System.Drawing.Point(3, 146)
        Me.ScaleRangeMinFensalixField.Name = "ScaleRangeMinFensalixField"
        Me.ScaleRangeMinFensalixField.Size = New System.Drawing.Size(265, 23)
        Me.ScaleRangeMinFensalixField.TabIndex = 6
        '
        'ScaleRangeMaxFensalixField
        '
        Me.ScaleRangeMaxFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ScaleRangeMaximumValue", True))
        Me.ScaleRangeMaxFensalixField.Location = New System.Drawing.Point(3, 173)
        Me.ScaleRangeMaxFensalixField.Name = "ScaleRangeMaxFensalixField"
        Me.ScaleRangeMaxFensalixField.Size = New System.Drawing.Size(265, 23)
        Me.ScaleRangeMaxFensalixField.TabIndex = 7
        '
        'GaugeMultiplyFensalixField
        '
        Me.GaugeMultiplyFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "GaugeMultiplyScaleLabelsBy", True))
        Me.GaugeMultiplyFensalixField.Location = New System.Drawing.Point(3, 200)
        Me.GaugeMultiplyFensalixField.Name = "GaugeMultiplyFensalixField"
        Me.GaugeMultiplyFensalixField.RangeMinValueOverride = "0"
        Me.GaugeMultiplyFensalixField.Size = New System.Drawing.Size(265, 23)
        Me.GaugeMultiplyFensalixField.TabIndex = 10
        '
        'lblMainColour
        '
        Me.lblMainColour.BackColor = System.Drawing.Color.Transparent
        Me.lblMainColour.Location = New System.Drawing.Point(3, 63)
        Me.lblMainColour.Name = "lblMainColour"
        Me.lblMainColour.Size = New System.Drawing.Size(94, 21)
        Me.lblMainColour.TabIndex = 0
        Me.lblMainColour.Text = "Pointer Colour:"
        Me.lblMainColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clrMainColour
        '
        Me.clrMainColour.BackColor = System.Drawing.Color.Transparent
        Me.clrMainColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartColour", True))
        Me.clrMainColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrMainColour.Location = New System.Drawing.Point(162, 60)
        Me.clrMainColour.Name = "clrMainColour"
        Me.clrMainColour.Size = New System.Drawing.Size(130, 30)
        Me.clrMainColour.TabIndex = 1
        Me.clrMainColour.Value = CType(0, System.Nullable(Of Integer))
        '
        'ChartShowPieLabelAsPercentageFensalixField
        '
        Me.ChartShowPieLabelAsPercentageFensalixField.CaptionOverride = "Chart Show Pie Label as %"
        Me.ChartShowPieLabelAsPercentageFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartShowPieLabelAsPercentage", True))
        Me.ChartShowPieLabelAsPercentageFensalixField.Location = New System.Drawing.Point(3, 51)
        Me.ChartShowPieLabelAsPercentageFensalixField.Name = "ChartShowPieLabelAsPercentageFensalixField"
        Me.ChartShowPieLabelAsPercentageFensalixField.Size = New System.Drawing.Size(210, 21)
        Me.ChartShowPieLabelAsPercentageFensalixField.TabIndex = 9
        '
        'ChartShowDataAsLineFensalixField
        '
        Me.ChartShowDataAsLineFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.ChartShowDataAsLineFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartShowDataAsLine", True))
        Me.ChartShowDataAsLineFensalixField.Location = New System.Drawing.Point(3, 2)
        Me.ChartShowDataAsLineFensalixField.Name = "ChartShowDataAsLineFensalixField"
        Me.ChartShowDataAsLineFensalixField.Size = New System.Drawing.Size(210, 21)
        Me.ChartShowDataAsLineFensalixField.TabIndex = 8
        '
        'pnlCharts
        '
        Me.pnlCharts.BackColor = System.Drawing.Color.Transparent
        Me.pnlCharts.Controls.Add(Me.fldMarkerType)
        Me.pnlCharts.Controls.Add(Me.Label11)
        Me.pnlCharts.Controls.Add(Me.Label10)
        Me.pnlCharts.Controls.Add(Me.clrChartColour)
        Me.pnlCharts.Controls.Add(Me.ChartShowPieLabelAsPercentageFensalixField)
        Me.pnlCharts.Controls.Add(Me.ChartShowDataAsLineFensalixField)
        Me.pnlCharts.Location = New System.Drawing.Point(4, 192)
        Me.pnlCharts.Name = "pnlCharts"
        Me.pnlCharts.Size = New System.Drawing.Size(392, 132)
        Me.pnlCharts.TabIndex = 16
        '
        'fldMarkerType
        '
        Me.fldMarkerType.CaptionOverride = "Marker Type"
        Me.fldMarkerType.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartDataMarkerTypeID", True))
        Me.fldMarkerType.Location = New System.Drawing.Point(3, 26)
        Me.fldMarkerType.Name = "fldMarkerType"
        Me.fldMarkerType.Size = New System.Drawing.Size(289, 21)
        Me.fldMarkerType.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label11.Location = New System.Drawing.Point(162, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(229, 25)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "(Colour to use when using 'Report' Palette)"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(3, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 21)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Chart Colour:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clrChartColour
        '
        Me.clrChartColour.BackColor = System.Drawing.Color.Transparent
        Me.clrChartColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "ChartColour", True))
        Me.clrChartColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrChartColour.Location = New System.Drawing.Point(162, 75)
        Me.clrChartColour.Name = "clrChartColour"
        Me.clrChartColour.Size = New System.Drawing.Size(130, 30)
        Me.clrChartColour.TabIndex = 11
        Me.clrChartColour.Value = CType(0, System.Nullable(Of Integer))
        '
        'fldIncludeByDefault
        '
        Me.fldIncludeByDefault.CaptionOverride = "Include By Default"
        Me.fldIncludeByDefault.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_ColumnDataTableBindingSource, "IncludeInChartByDefault", True))
        Me.fldIncludeByDefault.LabelWidth = 130
        Me.fldIncludeByDefault.Location = New System.Drawing.Point(434, 59)
        Me.fldIncludeByDefault.Name = "fldIncludeByDefault"
        Me.fldIncludeByDefault.Size = New System.Drawing.Size(156, 23)
        Me.fldIncludeByDefault.TabIndex = 4
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(598, 544)
        Me.FensalixTab1.TabIndex = 17
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagGeneral, Me.tabIndicatorIcons})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagGeneral
        '
        Me.pagGeneral.Controls.Add(Me.ChartDisplayAsSeriesGroupFensalixField)
        Me.pagGeneral.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.pagGeneral.Controls.Add(Me.CaptionProResourceField)
        Me.pagGeneral.Controls.Add(Me.lblChartAxis)
        Me.pagGeneral.Controls.Add(Me.fldIncludeByDefault)
        Me.pagGeneral.Controls.Add(Me.cboChartAxis)
        Me.pagGeneral.Controls.Add(Me.pnlCharts)
        Me.pagGeneral.Controls.Add(Me.ChartCaptionProResourceField)
        Me.pagGeneral.Controls.Add(Me.pnlSettings)
        Me.pagGeneral.Location = New System.Drawing.Point(1, 21)
        Me.pagGeneral.Name = "pagGeneral"
        Me.pagGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.pagGeneral.Size = New System.Drawing.Size(596, 522)
        Me.pagGeneral.TabStop = True
        Me.pagGeneral.Text = "General"
        '
        'ChartDisplayAsSeriesGroupFensalixField
        '
        Me.ChartDisplayAsSeriesGroupFensalixField.ColumnNameForBinding = "ChartDisplayAsSeriesGroup"
        Me.ChartDisplayAsSeriesGroupFensalixField.Location = New System.Drawing.Point(222, 59)
        Me.ChartDisplayAsSeriesGroupFensalixField.Name = "ChartDisplayAsSeriesGroupFensalixField"
        Me.ChartDisplayAsSeriesGroupFensalixField.Size = New System.Drawing.Size(182, 23)
        Me.ChartDisplayAsSeriesGroupFensalixField.TabIndex = 18
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(154, 66)
        Me.FensalixRequiredFieldIcon1.Margin = New System.Windows.Forms.Padding(1)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 17
        '
        'tabIndicatorIcons
        '
        Me.tabIndicatorIcons.Controls.Add(Me.FensalixIndicatorSelectionPanel1)
        Me.tabIndicatorIcons.Location = New System.Drawing.Point(1, 21)
        Me.tabIndicatorIcons.Name = "tabIndicatorIcons"
        Me.tabIndicatorIcons.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIndicatorIcons.Size = New System.Drawing.Size(596, 522)
        Me.tabIndicatorIcons.TabStop = True
        Me.tabIndicatorIcons.Text = "Chart Layout Indicator Icons"
        '
        'FensalixIndicatorSelectionPanel1
        '
        Me.FensalixIndicatorSelectionPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixIndicatorSelectionPanel1.Location = New System.Drawing.Point(7, 7)
        Me.FensalixIndicatorSelectionPanel1.Name = "FensalixIndicatorSelectionPanel1"
        Me.FensalixIndicatorSelectionPanel1.Size = New System.Drawing.Size(583, 509)
        Me.FensalixIndicatorSelectionPanel1.TabIndex = 0
        '
        'FENSALIXReportBuilderStep_ChartColumnsDetails
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(609, 592)
        Me.Controls.Add(Me.FensalixTab1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXReportBuilderStep_ChartColumnsDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXReportBuilderStep_ChartColumnsDetails"
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.FENSALIX_Report_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChartAxis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlGaugeType.ResumeLayout(False)
        Me.pnlGaugeType.PerformLayout()
        Me.pnlGauges.ResumeLayout(False)
        CType(Me.grpLinearGaugeShape, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLinearGaugeShape.ResumeLayout(False)
        Me.pnlScaleRanges.ResumeLayout(False)
        Me.pnlScaleRanges.PerformLayout()
        CType(Me.grpRadialGaugeShape, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRadialGaugeShape.ResumeLayout(False)
        Me.grpRadialGaugeShape.PerformLayout()
        CType(Me.grpGaugeArrangement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGaugeArrangement.ResumeLayout(False)
        Me.pnlCharts.ResumeLayout(False)
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.pagGeneral.ResumeLayout(False)
        Me.pagGeneral.PerformLayout()
        Me.tabIndicatorIcons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_Report_ColumnDataTableBindingSource As BindingSource
    Friend WithEvents CaptionProResourceField As FENSALIXField
    Public WithEvents ChartCaptionProResourceField As FENSALIXField
    Friend WithEvents fldChartAggregationTypeID As FENSALIXField
    Friend WithEvents lblChartAxis As System.Windows.Forms.Label
    Friend WithEvents cboChartAxis As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents ScaleRangeMinFensalixField As FENSALIXField
    Friend WithEvents ScaleRangeMaxFensalixField As FENSALIXField
    Friend WithEvents GaugeMultiplyFensalixField As FENSALIXField
    Friend WithEvents GaugeRadiusFensalixField As FENSALIXField
    Friend WithEvents GaugeRadialStartAngleFensalixField As FENSALIXField
    Friend WithEvents GaugeRadialSweepAngleFensalixField As FENSALIXField
    Friend WithEvents clrMainColour As FENSALIXColourPicker
    Friend WithEvents clrThresholdColour As FENSALIXColourPicker
    Friend WithEvents lblThresholdColour As Label
    Friend WithEvents lblMainColour As Label
    Friend WithEvents ScaleRangeThresholdValueFensalixField As FENSALIXField
    Friend WithEvents grpRadialGaugeShape As FENSALIXGroupBox
    Friend WithEvents optCustom As FENSALIXRadioButton
    Friend WithEvents opt90NE As FENSALIXRadioButton
    Friend WithEvents opt90NW As FENSALIXRadioButton
    Friend WithEvents opt180 As FENSALIXRadioButton
    Friend WithEvents opt360 As FENSALIXRadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlGauges As Panel
    Friend WithEvents grpGaugeArrangement As FENSALIXGroupBox
    Friend WithEvents optGaugeScale As FENSALIXRadioButton
    Friend WithEvents optGaugeSubGauge As FENSALIXRadioButton
    Friend WithEvents optGaugeSeparateGauge As FENSALIXRadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents grpLinearGaugeShape As FENSALIXGroupBox
    Friend WithEvents optLinearCustom As FENSALIXRadioButton
    Friend WithEvents optLinearVertical As FENSALIXRadioButton
    Friend WithEvents optLinearHorizontal As FENSALIXRadioButton
    Friend WithEvents GaugeAspectRatioFensalixField As FENSALIXField
    Friend WithEvents GaugePointerTypeFensalixField As FENSALIXField
    Friend WithEvents ChartShowPieLabelAsPercentageFensalixField As FENSALIXField
    Friend WithEvents ChartShowDataAsLineFensalixField As FENSALIXField
    Friend WithEvents GaugeFrameShapeFensalixField As FENSALIXField
    Friend WithEvents GaugeMarginFensalixField As FENSALIXField
    Friend WithEvents GaugeOffsetFensalixField As FENSALIXField
    Friend WithEvents Label8 As Label
    Friend WithEvents FensalixField4 As FENSALIXField
    Friend WithEvents Label9 As Label
    Friend WithEvents FensalixField5 As FENSALIXField
    Friend WithEvents FensalixColourPicker2 As FENSALIXColourPicker
    Friend WithEvents Label4 As Label
    Friend WithEvents FensalixField2 As FENSALIXField
    Friend WithEvents Label7 As Label
    Friend WithEvents FensalixField3 As FENSALIXField
    Friend WithEvents FensalixColourPicker1 As FENSALIXColourPicker
    Friend WithEvents Label1 As Label
    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents pnlCharts As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents clrChartColour As FENSALIXColourPicker
    Friend WithEvents Label11 As Label
    Friend WithEvents ChartAggregationCustomExpressionTextFensalixField As FENSALIXField
    Friend WithEvents fldIncludeByDefault As FENSALIXField
    Friend WithEvents FensalixTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tabIndicatorIcons As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FensalixIndicatorSelectionPanel1 As FENSALIXIndicatorSelectionPanel
    Friend WithEvents pnlGaugeType As System.Windows.Forms.Panel
    Friend WithEvents lblGaugeType As System.Windows.Forms.Label
    Friend WithEvents optGaugeTypeIndicator As FENSALIXRadioButton
    Friend WithEvents optGaugeTypeLinear As FENSALIXRadioButton
    Friend WithEvents optGaugeTypeRadial As FENSALIXRadioButton
    Friend WithEvents pnlScaleRanges As FENSALIXPanel
    Friend WithEvents fldMarkerType As FENSALIXField
    Friend WithEvents btnEditPercentage As FENSALIXCommandButton
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents ReportAllocatedSubReportIDFensalixField As FENSALIXField
    Friend WithEvents ChartDisplayAsSeriesGroupFensalixField As FENSALIXField
End Class
