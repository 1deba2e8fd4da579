Partial Class FENSALIXReportBuilder_ColumnProperties
    Inherits CCCReportBuilder_ColumnPropertiesInner

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilder_ColumnProperties))
        Dim cboTextStandardFormats_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim cboTextStandardFormats_TotalColumn_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.ReportColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabAttributes = New CCCTab()
        Me.pagColumnType = New Janus.Windows.UI.Tab.UITabPage()
        Me.TreatDivideByZeroAs0CccField = New CCCField()
        Me.DenominatorColumnAggregationTypeIDCccField = New CCCField()
        Me.CccAvailableColumnComboDenominator = New CCCAvailableColumnComboNew()
        Me.ColumnAggregationTypeIDCccField = New CCCField()
        Me.lblDataTypeCccRequiredFieldIcon = New CCCRequiredFieldIcon()
        Me.CccRequiredFieldIcon2 = New CCCRequiredFieldIcon()
        Me.TableLayoutPanelColumnTypeAttributes = New System.Windows.Forms.TableLayoutPanel()
        Me.grpColumnSize = New Janus.Windows.EditControls.UIGroupBox()
        Me.CanAdjustFieldWidthCccField = New CCCField()
        Me.FieldWidthCccField = New CCCField()
        Me.grpColumnType = New Janus.Windows.EditControls.UIGroupBox()
        Me.ShowByDefaultCccField = New CCCField()
        Me.IsFixedCccField = New CCCField()
        Me.grpTotals = New CCCGroupBox()
        Me.ColumnTotalAggregationCustomExpressionTextCccField = New CCCField()
        Me.ColumnTotalAggregationTypeIDCccField = New CCCField()
        Me.btnEditPercentage = New CCCCommandButton()
        Me.grpHeadings = New CCCGroupBox()
        Me.LabelWidthCccField = New CCCField()
        Me.ReportHeadingLevelCccField = New CCCField()
        Me.grpShowAs = New CCCGroupBox()
        Me.CccFieldImageHeight = New CCCField()
        Me.CccFieldImageDisplay = New CCCField()
        Me.optShowAsImage = New CCCRadioButton()
        Me.LinkExpressionToolTip = New CCCTooltip()
        Me.lblLinkExpression = New System.Windows.Forms.Label()
        Me.fldLinkExpression = New CCCExpressionField()
        Me.optShowAsLink = New CCCRadioButton()
        Me.optShowAsIndicatorIcon = New CCCRadioButton()
        Me.optShowAsText = New CCCRadioButton()
        Me.CccExpressionField1 = New CCCExpressionField()
        Me.cboCodeDataType = New Janus.Windows.EditControls.UIComboBox()
        Me.cboColumnType = New Janus.Windows.EditControls.UIComboBox()
        Me.CccAvailableColumnCombo1 = New CCCAvailableColumnComboNew()
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblColumnType = New System.Windows.Forms.Label()
        Me.imgNumDenom = New System.Windows.Forms.PictureBox()
        Me.pgFormat = New Janus.Windows.UI.Tab.UITabPage()
        Me.LabelSameAsTextCccField = New CCCField()
        Me.CopyFormatToNextColumnsCccField = New CCCField()
        Me.grpTextAttributes = New Janus.Windows.EditControls.UIGroupBox()
        Me.grpCaseToEnforce = New CCCGroupBox()
        Me.optTextColumnCaseGlobal = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseMixed = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseUPPER = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaseNone = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnCaselower = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpTextAlign = New CCCGroupBox()
        Me.optTextAlignRight = New Janus.Windows.EditControls.UIRadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.optTextAlignCentre = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextAlignLeft = New Janus.Windows.EditControls.UIRadioButton()
        Me.clrTextBackColour = New CCCColourPicker()
        Me.clrTextFontColour = New CCCColourPicker()
        Me.lblFontColour = New System.Windows.Forms.Label()
        Me.lblBackColour = New System.Windows.Forms.Label()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.chkTextFontBold = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTextFontUnderline = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTextFontItalic = New Janus.Windows.EditControls.UICheckBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.txtTextFontSize = New CCCIntegerUpDown()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.fpTextFont = New CCCFontPicker()
        Me.tabFormat = New CCCTab()
        Me.pgColumn = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpFormat = New Janus.Windows.EditControls.UIGroupBox()
        Me.ColumnTotalSameAsTextFieldFormatCccField = New CCCField()
        Me.txtTextCustomFormat = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboTextStandardFormats = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.optTextColumnFormatCustom = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnFormatStandard = New Janus.Windows.EditControls.UIRadioButton()
        Me.optNoFormat = New Janus.Windows.EditControls.UIRadioButton()
        Me.pgTotals = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpFormat_TotalColumn = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtTextCustomFormat_TotalColumn = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboTextStandardFormats_TotalColumn = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.optTextColumnFormatCustom_TotalColumn = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTextColumnFormatStandard_TotalColumn = New Janus.Windows.EditControls.UIRadioButton()
        Me.optNoFormat_TotalColumn = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpLabelAttributes = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblHeightInfo = New System.Windows.Forms.Label()
        Me.grpLabelAlign = New CCCGroupBox()
        Me.optLabelAlignRight = New Janus.Windows.EditControls.UIRadioButton()
        Me.optLabelAlignCentre = New Janus.Windows.EditControls.UIRadioButton()
        Me.optLabelAlignLeft = New Janus.Windows.EditControls.UIRadioButton()
        Me.clrLabelBackColour = New CCCColourPicker()
        Me.clrLabelFontColour = New CCCColourPicker()
        Me.lblLabelFontColour = New System.Windows.Forms.Label()
        Me.lblLabelBackColour = New System.Windows.Forms.Label()
        Me.lblLabelFontStyle = New System.Windows.Forms.Label()
        Me.chkLabelFontBold = New Janus.Windows.EditControls.UICheckBox()
        Me.chkLabelFontUnderline = New Janus.Windows.EditControls.UICheckBox()
        Me.chkLabelFontItalic = New Janus.Windows.EditControls.UICheckBox()
        Me.lblLabelFontSize = New System.Windows.Forms.Label()
        Me.txtLabelFontSize = New CCCIntegerUpDown()
        Me.lblLabelFontName = New System.Windows.Forms.Label()
        Me.fpLabelFont = New CCCFontPicker()
        Me.grpOrientation = New CCCGroupBox()
        Me.optOrientationLeft = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOrientationNormal = New Janus.Windows.EditControls.UIRadioButton()
        Me.pgAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        Me.ReportAllocatedSubReportIDCccField = New CCCField()
        Me.grpReportColumnExpressionText = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblTextToDisplayInReportHelp = New CCCTooltip()
        Me.ReportColumnExpressionTextChart = New CCCReportColumnExpressionText()
        Me.ReportColumnExpressionText = New CCCReportColumnExpressionText()
        Me.chkUseTheSameExpressionForTheChart = New CCCCheckBox()
        Me.optDisplayExpression = New CCCRadioButton()
        Me.optDisplayColumnValue = New CCCRadioButton()
        Me.lblReportColumnExpressionTextChart = New System.Windows.Forms.Label()
        Me.lblReportColumnExpressionText = New System.Windows.Forms.Label()
        Me.tabIndicatorIcons = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccIndicatorSelectionPanel1 = New CCCIndicatorSelectionPanel()
        Me.CccReportBuilderColumnPreview1 = New CCCReportBuilderColumnPreview()
        Me.lblInfoImage = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New CCCTooltip()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.CaptionCccField = New CCCField()
        Me.btnEditTotalsSQLExpression = New CCCButton()
        CType(Me.ReportColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAttributes.SuspendLayout()
        Me.pagColumnType.SuspendLayout()
        Me.TableLayoutPanelColumnTypeAttributes.SuspendLayout()
        CType(Me.grpColumnSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColumnSize.SuspendLayout()
        CType(Me.grpColumnType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColumnType.SuspendLayout()
        CType(Me.grpTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotals.SuspendLayout()
        CType(Me.grpHeadings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHeadings.SuspendLayout()
        CType(Me.grpShowAs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShowAs.SuspendLayout()
        CType(Me.imgNumDenom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgFormat.SuspendLayout()
        CType(Me.grpTextAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextAttributes.SuspendLayout()
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCaseToEnforce.SuspendLayout()
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextAlign.SuspendLayout()
        CType(Me.tabFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFormat.SuspendLayout()
        Me.pgColumn.SuspendLayout()
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormat.SuspendLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgTotals.SuspendLayout()
        CType(Me.grpFormat_TotalColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormat_TotalColumn.SuspendLayout()
        CType(Me.cboTextStandardFormats_TotalColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLabelAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLabelAttributes.SuspendLayout()
        CType(Me.grpLabelAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLabelAlign.SuspendLayout()
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrientation.SuspendLayout()
        Me.pgAdvanced.SuspendLayout()
        CType(Me.grpReportColumnExpressionText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReportColumnExpressionText.SuspendLayout()
        Me.tabIndicatorIcons.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 560)
        Me.DetailsToolbar.Size = New System.Drawing.Size(514, 38)
        Me.DetailsToolbar.TabIndex = 5
        '
        'ReportColumnDataTableBindingSource
        '
        Me.ReportColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Report_ColumnDataTable)
        '
        'tabAttributes
        '
        Me.tabAttributes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabAttributes.BackColor = System.Drawing.Color.Transparent
        Me.tabAttributes.Location = New System.Drawing.Point(6, 26)
        Me.tabAttributes.Name = "tabAttributes"
        Me.tabAttributes.Size = New System.Drawing.Size(507, 455)
        Me.tabAttributes.TabIndex = 2
        Me.tabAttributes.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagColumnType, Me.pgFormat, Me.pgAdvanced, Me.tabIndicatorIcons})
        Me.tabAttributes.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagColumnType
        '
        Me.pagColumnType.Controls.Add(Me.TreatDivideByZeroAs0CccField)
        Me.pagColumnType.Controls.Add(Me.DenominatorColumnAggregationTypeIDCccField)
        Me.pagColumnType.Controls.Add(Me.CccAvailableColumnComboDenominator)
        Me.pagColumnType.Controls.Add(Me.ColumnAggregationTypeIDCccField)
        Me.pagColumnType.Controls.Add(Me.lblDataTypeCccRequiredFieldIcon)
        Me.pagColumnType.Controls.Add(Me.CccRequiredFieldIcon2)
        Me.pagColumnType.Controls.Add(Me.TableLayoutPanelColumnTypeAttributes)
        Me.pagColumnType.Controls.Add(Me.CccExpressionField1)
        Me.pagColumnType.Controls.Add(Me.cboCodeDataType)
        Me.pagColumnType.Controls.Add(Me.cboColumnType)
        Me.pagColumnType.Controls.Add(Me.CccAvailableColumnCombo1)
        Me.pagColumnType.Controls.Add(Me.lblDataType)
        Me.pagColumnType.Controls.Add(Me.Label2)
        Me.pagColumnType.Controls.Add(Me.lblColumnType)
        Me.pagColumnType.Controls.Add(Me.imgNumDenom)
        Me.pagColumnType.Location = New System.Drawing.Point(1, 21)
        Me.pagColumnType.Name = "pagColumnType"
        Me.pagColumnType.Padding = New System.Windows.Forms.Padding(3)
        Me.pagColumnType.Size = New System.Drawing.Size(505, 433)
        Me.pagColumnType.TabStop = True
        Me.pagColumnType.Text = "Column Type Attributes"
        '
        'TreatDivideByZeroAs0CccField
        '
        Me.TreatDivideByZeroAs0CccField.AutoWidth = False
        Me.TreatDivideByZeroAs0CccField.CaptionOverride = "Treat Divide By 0 as 0:"
        Me.TreatDivideByZeroAs0CccField.ColumnNameForBinding = "TreatDivideByZeroAs0"
        Me.TreatDivideByZeroAs0CccField.CustomDataControlTooltipTextShowIcon = True
        Me.TreatDivideByZeroAs0CccField.LabelWidth = 183
        Me.TreatDivideByZeroAs0CccField.Location = New System.Drawing.Point(9, 143)
        Me.TreatDivideByZeroAs0CccField.Name = "TreatDivideByZeroAs0CccField"
        Me.TreatDivideByZeroAs0CccField.Size = New System.Drawing.Size(226, 23)
        Me.TreatDivideByZeroAs0CccField.TabIndex = 23
        '
        'DenominatorColumnAggregationTypeIDCccField
        '
        Me.DenominatorColumnAggregationTypeIDCccField.AutoWidth = False
        Me.DenominatorColumnAggregationTypeIDCccField.CaptionOverride = "Denominator Aggregate Type:"
        Me.DenominatorColumnAggregationTypeIDCccField.ColumnNameForBinding = "DenominatorColumnAggregationTypeID"
        Me.DenominatorColumnAggregationTypeIDCccField.CustomDataControlTooltipTextShowIcon = True
        Me.DenominatorColumnAggregationTypeIDCccField.LabelWidth = 183
        Me.DenominatorColumnAggregationTypeIDCccField.Location = New System.Drawing.Point(9, 116)
        Me.DenominatorColumnAggregationTypeIDCccField.Name = "DenominatorColumnAggregationTypeIDCccField"
        Me.DenominatorColumnAggregationTypeIDCccField.Size = New System.Drawing.Size(320, 23)
        Me.DenominatorColumnAggregationTypeIDCccField.TabIndex = 21
        '
        'CccAvailableColumnComboDenominator
        '
        Me.CccAvailableColumnComboDenominator.AcceptsReturn = True
        Me.CccAvailableColumnComboDenominator.AcceptsTab = True
        Me.CccAvailableColumnComboDenominator.AllowLinkedDataSources = False
        Me.CccAvailableColumnComboDenominator.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.ComboButtonAndText
        Me.CccAvailableColumnComboDenominator.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ReportColumnDataTableBindingSource, "DenominatorColumnExpressionText", True))
        Me.CccAvailableColumnComboDenominator.Location = New System.Drawing.Point(119, 65)
        Me.CccAvailableColumnComboDenominator.Name = "CccAvailableColumnComboDenominator"
        Me.CccAvailableColumnComboDenominator.SelectedLink = Nothing
        Me.CccAvailableColumnComboDenominator.ShowAllColumnsByDefault = False
        Me.CccAvailableColumnComboDenominator.Size = New System.Drawing.Size(328, 21)
        Me.CccAvailableColumnComboDenominator.TabIndex = 20
        '
        'ColumnAggregationTypeIDCccField
        '
        Me.ColumnAggregationTypeIDCccField.AutoWidth = False
        Me.ColumnAggregationTypeIDCccField.CaptionOverride = "Aggregate Type:"
        Me.ColumnAggregationTypeIDCccField.ColumnNameForBinding = "ColumnAggregationTypeID"
        Me.ColumnAggregationTypeIDCccField.CustomDataControlTooltipTextShowIcon = True
        Me.ColumnAggregationTypeIDCccField.LabelWidth = 110
        Me.ColumnAggregationTypeIDCccField.Location = New System.Drawing.Point(9, 89)
        Me.ColumnAggregationTypeIDCccField.Name = "ColumnAggregationTypeIDCccField"
        Me.ColumnAggregationTypeIDCccField.Size = New System.Drawing.Size(320, 23)
        Me.ColumnAggregationTypeIDCccField.TabIndex = 19
        '
        'lblDataTypeCccRequiredFieldIcon
        '
        Me.lblDataTypeCccRequiredFieldIcon.Location = New System.Drawing.Point(107, 70)
        Me.lblDataTypeCccRequiredFieldIcon.Margin = New System.Windows.Forms.Padding(4)
        Me.lblDataTypeCccRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.lblDataTypeCccRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.lblDataTypeCccRequiredFieldIcon.Name = "lblDataTypeCccRequiredFieldIcon"
        Me.lblDataTypeCccRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.lblDataTypeCccRequiredFieldIcon.TabIndex = 18
        '
        'CccRequiredFieldIcon2
        '
        Me.CccRequiredFieldIcon2.Location = New System.Drawing.Point(107, 43)
        Me.CccRequiredFieldIcon2.Margin = New System.Windows.Forms.Padding(4)
        Me.CccRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.Name = "CccRequiredFieldIcon2"
        Me.CccRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.TabIndex = 17
        '
        'TableLayoutPanelColumnTypeAttributes
        '
        Me.TableLayoutPanelColumnTypeAttributes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelColumnTypeAttributes.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelColumnTypeAttributes.ColumnCount = 1
        Me.TableLayoutPanelColumnTypeAttributes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelColumnTypeAttributes.Controls.Add(Me.grpColumnSize, 0, 2)
        Me.TableLayoutPanelColumnTypeAttributes.Controls.Add(Me.grpColumnType, 0, 1)
        Me.TableLayoutPanelColumnTypeAttributes.Controls.Add(Me.grpTotals, 0, 4)
        Me.TableLayoutPanelColumnTypeAttributes.Controls.Add(Me.grpHeadings, 0, 3)
        Me.TableLayoutPanelColumnTypeAttributes.Controls.Add(Me.grpShowAs, 0, 0)
        Me.TableLayoutPanelColumnTypeAttributes.Location = New System.Drawing.Point(0, 120)
        Me.TableLayoutPanelColumnTypeAttributes.Name = "TableLayoutPanelColumnTypeAttributes"
        Me.TableLayoutPanelColumnTypeAttributes.RowCount = 6
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelColumnTypeAttributes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelColumnTypeAttributes.Size = New System.Drawing.Size(506, 307)
        Me.TableLayoutPanelColumnTypeAttributes.TabIndex = 15
        '
        'grpColumnSize
        '
        Me.grpColumnSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpColumnSize.BackColor = System.Drawing.Color.Transparent
        Me.grpColumnSize.Controls.Add(Me.CanAdjustFieldWidthCccField)
        Me.grpColumnSize.Controls.Add(Me.FieldWidthCccField)
        Me.grpColumnSize.Location = New System.Drawing.Point(3, 137)
        Me.grpColumnSize.Name = "grpColumnSize"
        Me.grpColumnSize.Size = New System.Drawing.Size(500, 44)
        Me.grpColumnSize.TabIndex = 11
        Me.grpColumnSize.Text = "Column Width Options"
        '
        'CanAdjustFieldWidthCccField
        '
        Me.CanAdjustFieldWidthCccField.ColumnNameForBinding = "CanAdjustFieldWidth"
        Me.CanAdjustFieldWidthCccField.LabelWidth = 130
        Me.CanAdjustFieldWidthCccField.Location = New System.Drawing.Point(197, 16)
        Me.CanAdjustFieldWidthCccField.Name = "CanAdjustFieldWidthCccField"
        Me.CanAdjustFieldWidthCccField.Size = New System.Drawing.Size(162, 23)
        Me.CanAdjustFieldWidthCccField.TabIndex = 7
        '
        'FieldWidthCccField
        '
        Me.FieldWidthCccField.AutoWidth = False
        Me.FieldWidthCccField.ColumnNameForBinding = "FieldWidth"
        Me.FieldWidthCccField.LabelWidth = 110
        Me.FieldWidthCccField.Location = New System.Drawing.Point(7, 16)
        Me.FieldWidthCccField.Name = "FieldWidthCccField"
        Me.FieldWidthCccField.Size = New System.Drawing.Size(184, 23)
        Me.FieldWidthCccField.TabIndex = 6
        '
        'grpColumnType
        '
        Me.grpColumnType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpColumnType.BackColor = System.Drawing.Color.Transparent
        Me.grpColumnType.Controls.Add(Me.ShowByDefaultCccField)
        Me.grpColumnType.Controls.Add(Me.IsFixedCccField)
        Me.grpColumnType.Location = New System.Drawing.Point(3, 84)
        Me.grpColumnType.Name = "grpColumnType"
        Me.grpColumnType.Size = New System.Drawing.Size(500, 47)
        Me.grpColumnType.TabIndex = 10
        Me.grpColumnType.Text = "Column Visibility Options"
        '
        'ShowByDefaultCccField
        '
        Me.ShowByDefaultCccField.ColumnNameForBinding = "ShowByDefault"
        Me.ShowByDefaultCccField.CustomDataControlTooltipTextShowIcon = True
        Me.ShowByDefaultCccField.LabelWidth = 110
        Me.ShowByDefaultCccField.Location = New System.Drawing.Point(7, 18)
        Me.ShowByDefaultCccField.Name = "ShowByDefaultCccField"
        Me.ShowByDefaultCccField.Size = New System.Drawing.Size(149, 23)
        Me.ShowByDefaultCccField.TabIndex = 9
        '
        'IsFixedCccField
        '
        Me.IsFixedCccField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedCccField.CustomDataControlTooltipTextShowIcon = True
        Me.IsFixedCccField.LabelWidth = 130
        Me.IsFixedCccField.Location = New System.Drawing.Point(197, 18)
        Me.IsFixedCccField.Name = "IsFixedCccField"
        Me.IsFixedCccField.Size = New System.Drawing.Size(171, 23)
        Me.IsFixedCccField.TabIndex = 8
        '
        'grpTotals
        '
        Me.grpTotals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTotals.BindableValue = Nothing
        Me.grpTotals.Controls.Add(Me.btnEditTotalsSQLExpression)
        Me.grpTotals.Controls.Add(Me.ColumnTotalAggregationCustomExpressionTextCccField)
        Me.grpTotals.Controls.Add(Me.ColumnTotalAggregationTypeIDCccField)
        Me.grpTotals.Controls.Add(Me.btnEditPercentage)
        Me.grpTotals.Location = New System.Drawing.Point(3, 237)
        Me.grpTotals.Name = "grpTotals"
        Me.grpTotals.Size = New System.Drawing.Size(500, 70)
        Me.grpTotals.TabIndex = 15
        Me.grpTotals.Text = "Totals"
        '
        'ColumnTotalAggregationCustomExpressionTextCccField
        '
        Me.ColumnTotalAggregationCustomExpressionTextCccField.AutoWidth = False
        Me.ColumnTotalAggregationCustomExpressionTextCccField.CaptionOverride = "RDL Expression:"
        Me.ColumnTotalAggregationCustomExpressionTextCccField.ColumnNameForBinding = "ColumnTotalAggregationCustomExpressionText"
        Me.ColumnTotalAggregationCustomExpressionTextCccField.LabelWidth = 110
        Me.ColumnTotalAggregationCustomExpressionTextCccField.Location = New System.Drawing.Point(7, 42)
        Me.ColumnTotalAggregationCustomExpressionTextCccField.Name = "ColumnTotalAggregationCustomExpressionTextCccField"
        Me.ColumnTotalAggregationCustomExpressionTextCccField.Size = New System.Drawing.Size(451, 23)
        Me.ColumnTotalAggregationCustomExpressionTextCccField.TabIndex = 67
        '
        'ColumnTotalAggregationTypeIDCccField
        '
        Me.ColumnTotalAggregationTypeIDCccField.AutoWidth = False
        Me.ColumnTotalAggregationTypeIDCccField.CaptionOverride = "Totals Type:"
        Me.ColumnTotalAggregationTypeIDCccField.ColumnNameForBinding = "ColumnTotalAggregationTypeID"
        Me.ColumnTotalAggregationTypeIDCccField.CustomDataControlTooltipTextShowIcon = True
        Me.ColumnTotalAggregationTypeIDCccField.LabelWidth = 110
        Me.ColumnTotalAggregationTypeIDCccField.Location = New System.Drawing.Point(7, 15)
        Me.ColumnTotalAggregationTypeIDCccField.Name = "ColumnTotalAggregationTypeIDCccField"
        Me.ColumnTotalAggregationTypeIDCccField.Size = New System.Drawing.Size(319, 23)
        Me.ColumnTotalAggregationTypeIDCccField.TabIndex = 66
        '
        'btnEditPercentage
        '
        Me.btnEditPercentage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditPercentage.Location = New System.Drawing.Point(463, 40)
        Me.btnEditPercentage.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.Name = "btnEditPercentage"
        Me.btnEditPercentage.Size = New System.Drawing.Size(26, 26)
        Me.btnEditPercentage.StandardButtonSize = StandardButtonSize.DetailsButon
        Me.btnEditPercentage.TabIndex = 65
        Me.btnEditPercentage.Text = ""
        '
        'grpHeadings
        '
        Me.grpHeadings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHeadings.BindableValue = Nothing
        Me.grpHeadings.Controls.Add(Me.LabelWidthCccField)
        Me.grpHeadings.Controls.Add(Me.ReportHeadingLevelCccField)
        Me.grpHeadings.Location = New System.Drawing.Point(3, 187)
        Me.grpHeadings.Name = "grpHeadings"
        Me.grpHeadings.Size = New System.Drawing.Size(500, 44)
        Me.grpHeadings.TabIndex = 16
        Me.grpHeadings.Text = "Headings"
        '
        'LabelWidthCccField
        '
        Me.LabelWidthCccField.AutoWidth = False
        Me.LabelWidthCccField.ColumnNameForBinding = "LabelWidth"
        Me.LabelWidthCccField.CustomDataControlTooltipTextShowIcon = True
        Me.LabelWidthCccField.LabelWidth = 130
        Me.LabelWidthCccField.Location = New System.Drawing.Point(197, 16)
        Me.LabelWidthCccField.Name = "LabelWidthCccField"
        Me.LabelWidthCccField.Size = New System.Drawing.Size(220, 23)
        Me.LabelWidthCccField.TabIndex = 1
        '
        'ReportHeadingLevelCccField
        '
        Me.ReportHeadingLevelCccField.AutoWidth = False
        Me.ReportHeadingLevelCccField.CaptionOverride = "Heading Level"
        Me.ReportHeadingLevelCccField.ColumnNameForBinding = "ReportHeadingLevel"
        Me.ReportHeadingLevelCccField.LabelWidth = 110
        Me.ReportHeadingLevelCccField.Location = New System.Drawing.Point(7, 16)
        Me.ReportHeadingLevelCccField.Name = "ReportHeadingLevelCccField"
        Me.ReportHeadingLevelCccField.Size = New System.Drawing.Size(184, 23)
        Me.ReportHeadingLevelCccField.TabIndex = 0
        '
        'grpShowAs
        '
        Me.grpShowAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpShowAs.BackColor = System.Drawing.Color.Transparent
        Me.grpShowAs.BindableValue = Nothing
        Me.grpShowAs.Controls.Add(Me.CccFieldImageHeight)
        Me.grpShowAs.Controls.Add(Me.CccFieldImageDisplay)
        Me.grpShowAs.Controls.Add(Me.optShowAsImage)
        Me.grpShowAs.Controls.Add(Me.LinkExpressionToolTip)
        Me.grpShowAs.Controls.Add(Me.lblLinkExpression)
        Me.grpShowAs.Controls.Add(Me.fldLinkExpression)
        Me.grpShowAs.Controls.Add(Me.optShowAsLink)
        Me.grpShowAs.Controls.Add(Me.optShowAsIndicatorIcon)
        Me.grpShowAs.Controls.Add(Me.optShowAsText)
        Me.grpShowAs.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "ValueShowAs", True))
        Me.grpShowAs.Location = New System.Drawing.Point(3, 3)
        Me.grpShowAs.Name = "grpShowAs"
        Me.grpShowAs.Size = New System.Drawing.Size(500, 75)
        Me.grpShowAs.TabIndex = 14
        Me.grpShowAs.Text = "Show As"
        '
        'CccFieldImageHeight
        '
        Me.CccFieldImageHeight.AutoWidth = False
        Me.CccFieldImageHeight.CaptionOverride = "Image Height:"
        Me.CccFieldImageHeight.ColumnNameForBinding = "ImageHeight"
        Me.CccFieldImageHeight.CustomDataControlTooltipTextShowIcon = True
        Me.CccFieldImageHeight.LabelWidth = 80
        Me.CccFieldImageHeight.Location = New System.Drawing.Point(289, 48)
        Me.CccFieldImageHeight.Name = "CccFieldImageHeight"
        Me.CccFieldImageHeight.Size = New System.Drawing.Size(200, 23)
        Me.CccFieldImageHeight.TabIndex = 25
        '
        'CccFieldImageDisplay
        '
        Me.CccFieldImageDisplay.AutoWidth = False
        Me.CccFieldImageDisplay.CaptionOverride = "Image Display:"
        Me.CccFieldImageDisplay.ColumnNameForBinding = "ImageDisplay"
        Me.CccFieldImageDisplay.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.PictureSmall
        Me.CccFieldImageDisplay.CustomDataControlTooltipTextShowIcon = True
        Me.CccFieldImageDisplay.LabelWidth = 80
        Me.CccFieldImageDisplay.Location = New System.Drawing.Point(80, 48)
        Me.CccFieldImageDisplay.Name = "CccFieldImageDisplay"
        Me.CccFieldImageDisplay.Size = New System.Drawing.Size(200, 23)
        Me.CccFieldImageDisplay.TabIndex = 24
        '
        'optShowAsImage
        '
        Me.optShowAsImage.Location = New System.Drawing.Point(7, 45)
        Me.optShowAsImage.Name = "optShowAsImage"
        Me.optShowAsImage.Size = New System.Drawing.Size(59, 23)
        Me.optShowAsImage.TabIndex = 6
        Me.optShowAsImage.Text = "Image"
        '
        'LinkExpressionToolTip
        '
        Me.LinkExpressionToolTip.BackColor = System.Drawing.Color.Transparent
        Me.LinkExpressionToolTip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LinkExpressionToolTip.HelpTopicURL = "0a9ef7e3-739b-44e1-bf03-ae2a65912485.htm#ShowAsLink"
        Me.LinkExpressionToolTip.Location = New System.Drawing.Point(477, 16)
        Me.LinkExpressionToolTip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.LinkExpressionToolTip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.LinkExpressionToolTip.Name = "LinkExpressionToolTip"
        Me.LinkExpressionToolTip.Size = New System.Drawing.Size(18, 18)
        Me.LinkExpressionToolTip.TabIndex = 5
        Me.LinkExpressionToolTip.Tooltip = "Expression link which will redirect to the URL specified as a HTTP:// on clicking" & _
            " of a columnn in report."
        '
        'lblLinkExpression
        '
        Me.lblLinkExpression.AutoSize = True
        Me.lblLinkExpression.Location = New System.Drawing.Point(207, 19)
        Me.lblLinkExpression.Name = "lblLinkExpression"
        Me.lblLinkExpression.Size = New System.Drawing.Size(90, 13)
        Me.lblLinkExpression.TabIndex = 4
        Me.lblLinkExpression.Text = "Expression Link : "
        '
        'fldLinkExpression
        '
        Me.fldLinkExpression.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ReportColumnDataTableBindingSource, "LinkExpression", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.fldLinkExpression.ExpressionDataType = Nothing
        Me.fldLinkExpression.ExpressionType = EvlaVan.TorbeRel.VallaDor.ColumnType.Unspecified
        Me.fldLinkExpression.FilterOperator = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.FilterOperator)()
        Me.fldLinkExpression.Location = New System.Drawing.Point(298, 15)
        Me.fldLinkExpression.Name = "fldLinkExpression"
        Me.fldLinkExpression.ReportDefinition = Nothing
        Me.fldLinkExpression.Size = New System.Drawing.Size(174, 20)
        Me.fldLinkExpression.TabIndex = 3
        '
        'optShowAsLink
        '
        Me.optShowAsLink.Location = New System.Drawing.Point(160, 14)
        Me.optShowAsLink.Name = "optShowAsLink"
        Me.optShowAsLink.Size = New System.Drawing.Size(48, 23)
        Me.optShowAsLink.TabIndex = 2
        Me.optShowAsLink.Text = "Link"
        '
        'optShowAsIndicatorIcon
        '
        Me.optShowAsIndicatorIcon.Location = New System.Drawing.Point(61, 14)
        Me.optShowAsIndicatorIcon.Name = "optShowAsIndicatorIcon"
        Me.optShowAsIndicatorIcon.Size = New System.Drawing.Size(104, 23)
        Me.optShowAsIndicatorIcon.TabIndex = 1
        Me.optShowAsIndicatorIcon.Text = "Indicator Icon"
        '
        'optShowAsText
        '
        Me.optShowAsText.Location = New System.Drawing.Point(7, 14)
        Me.optShowAsText.Name = "optShowAsText"
        Me.optShowAsText.Size = New System.Drawing.Size(59, 23)
        Me.optShowAsText.TabIndex = 0
        Me.optShowAsText.Text = "Text"
        '
        'CccExpressionField1
        '
        Me.CccExpressionField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccExpressionField1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ReportColumnDataTableBindingSource, "ColumnExpressionText", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CccExpressionField1.ExpressionDataType = Nothing
        Me.CccExpressionField1.ExpressionType = EvlaVan.TorbeRel.VallaDor.ColumnType.Unspecified
        Me.CccExpressionField1.FilterOperator = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.FilterOperator)()
        Me.CccExpressionField1.Location = New System.Drawing.Point(119, 38)
        Me.CccExpressionField1.Name = "CccExpressionField1"
        Me.CccExpressionField1.ReportDefinition = Nothing
        Me.CccExpressionField1.Size = New System.Drawing.Size(379, 20)
        Me.CccExpressionField1.TabIndex = 3
        '
        'cboCodeDataType
        '
        Me.cboCodeDataType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ReportColumnDataTableBindingSource, "CodeDataType", True))
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "System.String"
        UIComboBoxItem1.Value = "System.String"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "System.Byte"
        UIComboBoxItem2.Value = "System.Byte"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "System.Int16 (Short)"
        UIComboBoxItem3.Value = "System.Int16"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "System.Int32 (Integer)"
        UIComboBoxItem4.Value = "System.Int32"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "System.Int64 (Long)"
        UIComboBoxItem5.Value = "System.Int64"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "System.Guid"
        UIComboBoxItem6.Value = "System.Guid"
        UIComboBoxItem7.FormatStyle.Alpha = 0
        UIComboBoxItem7.IsSeparator = False
        UIComboBoxItem7.Text = "System.DateTime"
        UIComboBoxItem7.Value = "System.DateTime"
        UIComboBoxItem8.FormatStyle.Alpha = 0
        UIComboBoxItem8.IsSeparator = False
        UIComboBoxItem8.Text = "System.Decimal"
        UIComboBoxItem8.Value = "System.Decimal"
        UIComboBoxItem9.FormatStyle.Alpha = 0
        UIComboBoxItem9.IsSeparator = False
        UIComboBoxItem9.Text = "System.Boolean"
        UIComboBoxItem9.Value = "System.Boolean"
        UIComboBoxItem10.FormatStyle.Alpha = 0
        UIComboBoxItem10.IsSeparator = False
        UIComboBoxItem10.Text = "System.Single"
        UIComboBoxItem10.Value = "System.Single"
        UIComboBoxItem11.FormatStyle.Alpha = 0
        UIComboBoxItem11.IsSeparator = False
        UIComboBoxItem11.Text = "System.Double"
        UIComboBoxItem11.Value = "System.Double"
        UIComboBoxItem12.FormatStyle.Alpha = 0
        UIComboBoxItem12.IsSeparator = False
        UIComboBoxItem12.Text = "System.Byte() (Binary data)"
        UIComboBoxItem12.Value = "System.Byte()"
        Me.cboCodeDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6, UIComboBoxItem7, UIComboBoxItem8, UIComboBoxItem9, UIComboBoxItem10, UIComboBoxItem11, UIComboBoxItem12})
        Me.cboCodeDataType.Location = New System.Drawing.Point(119, 65)
        Me.cboCodeDataType.Name = "cboCodeDataType"
        Me.cboCodeDataType.Size = New System.Drawing.Size(210, 21)
        Me.cboCodeDataType.TabIndex = 5
        '
        'cboColumnType
        '
        Me.cboColumnType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboColumnType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ReportColumnDataTableBindingSource, "ColumnExpressionType", True))
        Me.cboColumnType.Location = New System.Drawing.Point(119, 11)
        Me.cboColumnType.Name = "cboColumnType"
        Me.cboColumnType.Size = New System.Drawing.Size(210, 21)
        Me.cboColumnType.TabIndex = 1
        '
        'CccAvailableColumnCombo1
        '
        Me.CccAvailableColumnCombo1.AcceptsReturn = True
        Me.CccAvailableColumnCombo1.AcceptsTab = True
        Me.CccAvailableColumnCombo1.AllowLinkedDataSources = False
        Me.CccAvailableColumnCombo1.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.ComboButtonAndText
        Me.CccAvailableColumnCombo1.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ReportColumnDataTableBindingSource, "ColumnExpressionText", True))
        Me.CccAvailableColumnCombo1.Location = New System.Drawing.Point(119, 38)
        Me.CccAvailableColumnCombo1.Name = "CccAvailableColumnCombo1"
        Me.CccAvailableColumnCombo1.SelectedLink = Nothing
        Me.CccAvailableColumnCombo1.ShowAllColumnsByDefault = False
        Me.CccAvailableColumnCombo1.Size = New System.Drawing.Size(328, 21)
        Me.CccAvailableColumnCombo1.TabIndex = 9
        '
        'lblDataType
        '
        Me.lblDataType.BackColor = System.Drawing.Color.Transparent
        Me.lblDataType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataType.Location = New System.Drawing.Point(8, 62)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(94, 21)
        Me.lblDataType.TabIndex = 4
        Me.lblDataType.Text = "Data Type:"
        Me.lblDataType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Expression Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblColumnType
        '
        Me.lblColumnType.BackColor = System.Drawing.Color.Transparent
        Me.lblColumnType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColumnType.Location = New System.Drawing.Point(8, 37)
        Me.lblColumnType.Name = "lblColumnType"
        Me.lblColumnType.Size = New System.Drawing.Size(94, 21)
        Me.lblColumnType.TabIndex = 2
        Me.lblColumnType.Text = "Expression:"
        Me.lblColumnType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgNumDenom
        '
        Me.imgNumDenom.Image = CType(resources.GetObject("imgNumDenom.Image"), System.Drawing.Image)
        Me.imgNumDenom.Location = New System.Drawing.Point(349, 0)
        Me.imgNumDenom.Name = "imgNumDenom"
        Me.imgNumDenom.Size = New System.Drawing.Size(155, 36)
        Me.imgNumDenom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgNumDenom.TabIndex = 22
        Me.imgNumDenom.TabStop = False
        '
        'pgFormat
        '
        Me.pgFormat.Controls.Add(Me.LabelSameAsTextCccField)
        Me.pgFormat.Controls.Add(Me.CopyFormatToNextColumnsCccField)
        Me.pgFormat.Controls.Add(Me.grpTextAttributes)
        Me.pgFormat.Controls.Add(Me.tabFormat)
        Me.pgFormat.Controls.Add(Me.grpLabelAttributes)
        Me.pgFormat.Location = New System.Drawing.Point(1, 21)
        Me.pgFormat.Name = "pgFormat"
        Me.pgFormat.Padding = New System.Windows.Forms.Padding(3)
        Me.pgFormat.Size = New System.Drawing.Size(505, 433)
        Me.pgFormat.TabStop = True
        Me.pgFormat.Text = "Column Format"
        '
        'LabelSameAsTextCccField
        '
        Me.LabelSameAsTextCccField.AutoWidth = False
        Me.LabelSameAsTextCccField.ColumnNameForBinding = "LabelSameAsText"
        Me.LabelSameAsTextCccField.CustomDataControlTooltipTextShowIcon = True
        Me.LabelSameAsTextCccField.Location = New System.Drawing.Point(13, 369)
        Me.LabelSameAsTextCccField.Name = "LabelSameAsTextCccField"
        Me.LabelSameAsTextCccField.Size = New System.Drawing.Size(202, 23)
        Me.LabelSameAsTextCccField.TabIndex = 20
        '
        'CopyFormatToNextColumnsCccField
        '
        Me.CopyFormatToNextColumnsCccField.AutoWidth = False
        Me.CopyFormatToNextColumnsCccField.ColumnNameForBinding = "CopyFormatToNextColumns"
        Me.CopyFormatToNextColumnsCccField.CustomDataControlTooltipTextShowIcon = True
        Me.CopyFormatToNextColumnsCccField.Location = New System.Drawing.Point(13, 404)
        Me.CopyFormatToNextColumnsCccField.Name = "CopyFormatToNextColumnsCccField"
        Me.CopyFormatToNextColumnsCccField.Size = New System.Drawing.Size(202, 23)
        Me.CopyFormatToNextColumnsCccField.TabIndex = 19
        '
        'grpTextAttributes
        '
        Me.grpTextAttributes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTextAttributes.BackColor = System.Drawing.Color.Transparent
        Me.grpTextAttributes.Controls.Add(Me.grpCaseToEnforce)
        Me.grpTextAttributes.Controls.Add(Me.grpTextAlign)
        Me.grpTextAttributes.Controls.Add(Me.clrTextBackColour)
        Me.grpTextAttributes.Controls.Add(Me.clrTextFontColour)
        Me.grpTextAttributes.Controls.Add(Me.lblFontColour)
        Me.grpTextAttributes.Controls.Add(Me.lblBackColour)
        Me.grpTextAttributes.Controls.Add(Me.lblFontStyle)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontBold)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontUnderline)
        Me.grpTextAttributes.Controls.Add(Me.chkTextFontItalic)
        Me.grpTextAttributes.Controls.Add(Me.lblFontSize)
        Me.grpTextAttributes.Controls.Add(Me.txtTextFontSize)
        Me.grpTextAttributes.Controls.Add(Me.lblFontName)
        Me.grpTextAttributes.Controls.Add(Me.fpTextFont)
        Me.grpTextAttributes.Location = New System.Drawing.Point(7, 3)
        Me.grpTextAttributes.Margin = New System.Windows.Forms.Padding(0)
        Me.grpTextAttributes.Name = "grpTextAttributes"
        Me.grpTextAttributes.Size = New System.Drawing.Size(492, 139)
        Me.grpTextAttributes.TabIndex = 0
        Me.grpTextAttributes.Text = "Text Format"
        '
        'grpCaseToEnforce
        '
        Me.grpCaseToEnforce.BackColor = System.Drawing.Color.Transparent
        Me.grpCaseToEnforce.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseGlobal)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseMixed)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseUPPER)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaseNone)
        Me.grpCaseToEnforce.Controls.Add(Me.optTextColumnCaselower)
        Me.grpCaseToEnforce.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextCaseID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.grpCaseToEnforce.Location = New System.Drawing.Point(8, 94)
        Me.grpCaseToEnforce.Margin = New System.Windows.Forms.Padding(5)
        Me.grpCaseToEnforce.Name = "grpCaseToEnforce"
        Me.grpCaseToEnforce.Size = New System.Drawing.Size(335, 41)
        Me.grpCaseToEnforce.TabIndex = 12
        Me.grpCaseToEnforce.Text = "Case to Enforce"
        '
        'optTextColumnCaseGlobal
        '
        Me.optTextColumnCaseGlobal.Location = New System.Drawing.Point(229, 14)
        Me.optTextColumnCaseGlobal.Name = "optTextColumnCaseGlobal"
        Me.optTextColumnCaseGlobal.Size = New System.Drawing.Size(45, 21)
        Me.optTextColumnCaseGlobal.TabIndex = 4
        Me.optTextColumnCaseGlobal.Tag = "5"
        Me.optTextColumnCaseGlobal.Text = "Global"
        '
        'optTextColumnCaseMixed
        '
        Me.optTextColumnCaseMixed.Location = New System.Drawing.Point(168, 14)
        Me.optTextColumnCaseMixed.Name = "optTextColumnCaseMixed"
        Me.optTextColumnCaseMixed.Size = New System.Drawing.Size(52, 21)
        Me.optTextColumnCaseMixed.TabIndex = 3
        Me.optTextColumnCaseMixed.Tag = "4"
        Me.optTextColumnCaseMixed.Text = "Mixed"
        '
        'optTextColumnCaseUPPER
        '
        Me.optTextColumnCaseUPPER.Location = New System.Drawing.Point(57, 14)
        Me.optTextColumnCaseUPPER.Name = "optTextColumnCaseUPPER"
        Me.optTextColumnCaseUPPER.Size = New System.Drawing.Size(50, 21)
        Me.optTextColumnCaseUPPER.TabIndex = 1
        Me.optTextColumnCaseUPPER.Tag = "2"
        Me.optTextColumnCaseUPPER.Text = "UPPER"
        '
        'optTextColumnCaseNone
        '
        Me.optTextColumnCaseNone.Checked = True
        Me.optTextColumnCaseNone.Location = New System.Drawing.Point(8, 14)
        Me.optTextColumnCaseNone.Name = "optTextColumnCaseNone"
        Me.optTextColumnCaseNone.Size = New System.Drawing.Size(45, 21)
        Me.optTextColumnCaseNone.TabIndex = 0
        Me.optTextColumnCaseNone.TabStop = True
        Me.optTextColumnCaseNone.Tag = "1"
        Me.optTextColumnCaseNone.Text = "NoNe"
        '
        'optTextColumnCaselower
        '
        Me.optTextColumnCaselower.Location = New System.Drawing.Point(112, 14)
        Me.optTextColumnCaselower.Name = "optTextColumnCaselower"
        Me.optTextColumnCaselower.Size = New System.Drawing.Size(44, 21)
        Me.optTextColumnCaselower.TabIndex = 2
        Me.optTextColumnCaselower.Tag = "3"
        Me.optTextColumnCaselower.Text = "lower"
        '
        'grpTextAlign
        '
        Me.grpTextAlign.BackColor = System.Drawing.Color.Transparent
        Me.grpTextAlign.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignRight)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignCentre)
        Me.grpTextAlign.Controls.Add(Me.optTextAlignLeft)
        Me.grpTextAlign.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextAlignID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.grpTextAlign.Location = New System.Drawing.Point(348, 94)
        Me.grpTextAlign.Name = "grpTextAlign"
        Me.grpTextAlign.Size = New System.Drawing.Size(136, 41)
        Me.grpTextAlign.TabIndex = 13
        Me.grpTextAlign.Text = "Text Align"
        '
        'optTextAlignRight
        '
        Me.optTextAlignRight.BackColor = System.Drawing.Color.Transparent
        Me.optTextAlignRight.ImageIndex = 2
        Me.optTextAlignRight.ImageList = Me.ImageList1
        Me.optTextAlignRight.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignRight.Location = New System.Drawing.Point(100, 14)
        Me.optTextAlignRight.Name = "optTextAlignRight"
        Me.optTextAlignRight.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignRight.TabIndex = 2
        Me.optTextAlignRight.Tag = "2"
        Me.optTextAlignRight.Text = "Right"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'optTextAlignCentre
        '
        Me.optTextAlignCentre.ImageIndex = 1
        Me.optTextAlignCentre.ImageList = Me.ImageList1
        Me.optTextAlignCentre.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignCentre.Location = New System.Drawing.Point(56, 14)
        Me.optTextAlignCentre.Name = "optTextAlignCentre"
        Me.optTextAlignCentre.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignCentre.TabIndex = 1
        Me.optTextAlignCentre.Tag = "1"
        Me.optTextAlignCentre.Text = "Centre"
        '
        'optTextAlignLeft
        '
        Me.optTextAlignLeft.Checked = True
        Me.optTextAlignLeft.ImageIndex = 0
        Me.optTextAlignLeft.ImageList = Me.ImageList1
        Me.optTextAlignLeft.ImageSize = New System.Drawing.Size(14, 11)
        Me.optTextAlignLeft.Location = New System.Drawing.Point(13, 14)
        Me.optTextAlignLeft.Name = "optTextAlignLeft"
        Me.optTextAlignLeft.Size = New System.Drawing.Size(30, 21)
        Me.optTextAlignLeft.TabIndex = 0
        Me.optTextAlignLeft.TabStop = True
        Me.optTextAlignLeft.Tag = "0"
        Me.optTextAlignLeft.Text = "Left"
        '
        'clrTextBackColour
        '
        Me.clrTextBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextBackColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ReportColumnDataTableBindingSource, "TextBackColour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.clrTextBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextBackColour.Location = New System.Drawing.Point(348, 63)
        Me.clrTextBackColour.Name = "clrTextBackColour"
        Me.clrTextBackColour.Size = New System.Drawing.Size(137, 30)
        Me.clrTextBackColour.TabIndex = 11
        Me.clrTextBackColour.Value = New System.Nullable(Of Integer)(0)
        '
        'clrTextFontColour
        '
        Me.clrTextFontColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTextFontColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ReportColumnDataTableBindingSource, "TextFontColour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.clrTextFontColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTextFontColour.Location = New System.Drawing.Point(79, 63)
        Me.clrTextFontColour.Name = "clrTextFontColour"
        Me.clrTextFontColour.Size = New System.Drawing.Size(138, 30)
        Me.clrTextFontColour.TabIndex = 9
        Me.clrTextFontColour.Value = New System.Nullable(Of Integer)(0)
        '
        'lblFontColour
        '
        Me.lblFontColour.BackColor = System.Drawing.Color.Transparent
        Me.lblFontColour.Location = New System.Drawing.Point(6, 66)
        Me.lblFontColour.Name = "lblFontColour"
        Me.lblFontColour.Size = New System.Drawing.Size(67, 21)
        Me.lblFontColour.TabIndex = 8
        Me.lblFontColour.Text = "Font Colour:"
        Me.lblFontColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFontColour, "Default is Black if not specified here.")
        '
        'lblBackColour
        '
        Me.lblBackColour.BackColor = System.Drawing.Color.Transparent
        Me.lblBackColour.Location = New System.Drawing.Point(260, 66)
        Me.lblBackColour.Name = "lblBackColour"
        Me.lblBackColour.Size = New System.Drawing.Size(67, 21)
        Me.lblBackColour.TabIndex = 10
        Me.lblBackColour.Text = "Back Colour:"
        Me.lblBackColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblBackColour, "Default is White if not specified here.")
        '
        'lblFontStyle
        '
        Me.lblFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblFontStyle.Location = New System.Drawing.Point(6, 42)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.Size = New System.Drawing.Size(61, 21)
        Me.lblFontStyle.TabIndex = 4
        Me.lblFontStyle.Text = "Font Style:"
        Me.lblFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTextFontBold
        '
        Me.chkTextFontBold.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontBold.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextIsBold", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkTextFontBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontBold.Location = New System.Drawing.Point(80, 42)
        Me.chkTextFontBold.Name = "chkTextFontBold"
        Me.chkTextFontBold.Size = New System.Drawing.Size(45, 21)
        Me.chkTextFontBold.TabIndex = 5
        Me.chkTextFontBold.Text = "Bold"
        '
        'chkTextFontUnderline
        '
        Me.chkTextFontUnderline.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontUnderline.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextIsUnderline", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkTextFontUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontUnderline.Location = New System.Drawing.Point(179, 42)
        Me.chkTextFontUnderline.Name = "chkTextFontUnderline"
        Me.chkTextFontUnderline.Size = New System.Drawing.Size(72, 21)
        Me.chkTextFontUnderline.TabIndex = 7
        Me.chkTextFontUnderline.Text = "Underline"
        '
        'chkTextFontItalic
        '
        Me.chkTextFontItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkTextFontItalic.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextIsItalic", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkTextFontItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextFontItalic.Location = New System.Drawing.Point(131, 42)
        Me.chkTextFontItalic.Name = "chkTextFontItalic"
        Me.chkTextFontItalic.Size = New System.Drawing.Size(44, 21)
        Me.chkTextFontItalic.TabIndex = 6
        Me.chkTextFontItalic.Text = "Italic"
        '
        'lblFontSize
        '
        Me.lblFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSize.Location = New System.Drawing.Point(367, 14)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(57, 22)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font Size:"
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFontSize, "Default is '8' if not specified here.")
        '
        'txtTextFontSize
        '
        Me.txtTextFontSize.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextFontSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtTextFontSize.Location = New System.Drawing.Point(430, 14)
        Me.txtTextFontSize.Maximum = 32
        Me.txtTextFontSize.Minimum = 6
        Me.txtTextFontSize.Name = "txtTextFontSize"
        Me.txtTextFontSize.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtTextFontSize.Size = New System.Drawing.Size(54, 21)
        Me.txtTextFontSize.TabIndex = 3
        Me.txtTextFontSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTextFontSize.Value = 8
        '
        'lblFontName
        '
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Location = New System.Drawing.Point(6, 14)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(66, 22)
        Me.lblFontName.TabIndex = 0
        Me.lblFontName.Text = "Font Name:"
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFontName, "Default is 'Tahoma' if not specified here.")
        '
        'fpTextFont
        '
        Me.fpTextFont.AllowChangeFontSize = False
        Me.fpTextFont.BindableValue = Nothing
        Me.fpTextFont.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "TextFontName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.fpTextFont.DropListFont = New System.Drawing.Font("Tahoma", 10.0!)
        Me.fpTextFont.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpTextFont.HasText = False
        Me.fpTextFont.Location = New System.Drawing.Point(80, 15)
        Me.fpTextFont.Name = "fpTextFont"
        Me.fpTextFont.Size = New System.Drawing.Size(263, 21)
        Me.fpTextFont.TabIndex = 1
        '
        'tabFormat
        '
        Me.tabFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabFormat.BackColor = System.Drawing.Color.Transparent
        Me.tabFormat.Location = New System.Drawing.Point(4, 147)
        Me.tabFormat.Name = "tabFormat"
        Me.tabFormat.Size = New System.Drawing.Size(493, 114)
        Me.tabFormat.TabIndex = 14
        Me.tabFormat.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgColumn, Me.pgTotals})
        Me.tabFormat.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgColumn
        '
        Me.pgColumn.Controls.Add(Me.grpFormat)
        Me.pgColumn.Location = New System.Drawing.Point(1, 21)
        Me.pgColumn.Name = "pgColumn"
        Me.pgColumn.Padding = New System.Windows.Forms.Padding(3)
        Me.pgColumn.Size = New System.Drawing.Size(491, 92)
        Me.pgColumn.TabStop = True
        Me.pgColumn.Text = "Report Column"
        '
        'grpFormat
        '
        Me.grpFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpFormat.Controls.Add(Me.ColumnTotalSameAsTextFieldFormatCccField)
        Me.grpFormat.Controls.Add(Me.txtTextCustomFormat)
        Me.grpFormat.Controls.Add(Me.cboTextStandardFormats)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatCustom)
        Me.grpFormat.Controls.Add(Me.optTextColumnFormatStandard)
        Me.grpFormat.Controls.Add(Me.optNoFormat)
        Me.grpFormat.Location = New System.Drawing.Point(5, 2)
        Me.grpFormat.Margin = New System.Windows.Forms.Padding(5)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(477, 89)
        Me.grpFormat.TabIndex = 0
        Me.grpFormat.Text = " Format"
        '
        'ColumnTotalSameAsTextFieldFormatCccField
        '
        Me.ColumnTotalSameAsTextFieldFormatCccField.AutoWidth = False
        Me.ColumnTotalSameAsTextFieldFormatCccField.ColumnNameForBinding = "ColumnTotalSameAsTextFieldFormat"
        Me.ColumnTotalSameAsTextFieldFormatCccField.CustomDataControlTooltipTextShowIcon = True
        Me.ColumnTotalSameAsTextFieldFormatCccField.LabelWidth = 210
        Me.ColumnTotalSameAsTextFieldFormatCccField.Location = New System.Drawing.Point(124, 10)
        Me.ColumnTotalSameAsTextFieldFormatCccField.Name = "ColumnTotalSameAsTextFieldFormatCccField"
        Me.ColumnTotalSameAsTextFieldFormatCccField.Size = New System.Drawing.Size(250, 22)
        Me.ColumnTotalSameAsTextFieldFormatCccField.TabIndex = 21
        '
        'txtTextCustomFormat
        '
        Me.txtTextCustomFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTextCustomFormat.Enabled = False
        Me.txtTextCustomFormat.Location = New System.Drawing.Point(124, 63)
        Me.txtTextCustomFormat.Name = "txtTextCustomFormat"
        Me.txtTextCustomFormat.Size = New System.Drawing.Size(347, 21)
        Me.txtTextCustomFormat.TabIndex = 4
        Me.txtTextCustomFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboTextStandardFormats
        '
        Me.cboTextStandardFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextStandardFormats.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboTextStandardFormats_DesignTimeLayout.LayoutString = resources.GetString("cboTextStandardFormats_DesignTimeLayout.LayoutString")
        Me.cboTextStandardFormats.DesignTimeLayout = cboTextStandardFormats_DesignTimeLayout
        Me.cboTextStandardFormats.DisplayMember = "Description"
        Me.cboTextStandardFormats.Enabled = False
        Me.cboTextStandardFormats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStandardFormats.Location = New System.Drawing.Point(124, 36)
        Me.cboTextStandardFormats.Name = "cboTextStandardFormats"
        Me.cboTextStandardFormats.SelectedIndex = -1
        Me.cboTextStandardFormats.SelectedItem = Nothing
        Me.cboTextStandardFormats.Size = New System.Drawing.Size(347, 21)
        Me.cboTextStandardFormats.TabIndex = 2
        Me.cboTextStandardFormats.ValueMember = "ColumnFormatExpression"
        '
        'optTextColumnFormatCustom
        '
        Me.optTextColumnFormatCustom.Location = New System.Drawing.Point(9, 63)
        Me.optTextColumnFormatCustom.Name = "optTextColumnFormatCustom"
        Me.optTextColumnFormatCustom.Size = New System.Drawing.Size(104, 21)
        Me.optTextColumnFormatCustom.TabIndex = 3
        Me.optTextColumnFormatCustom.Text = "Custom Format:"
        '
        'optTextColumnFormatStandard
        '
        Me.optTextColumnFormatStandard.Location = New System.Drawing.Point(9, 37)
        Me.optTextColumnFormatStandard.Name = "optTextColumnFormatStandard"
        Me.optTextColumnFormatStandard.Size = New System.Drawing.Size(113, 21)
        Me.optTextColumnFormatStandard.TabIndex = 1
        Me.optTextColumnFormatStandard.Text = "Standard Format:"
        '
        'optNoFormat
        '
        Me.optNoFormat.Location = New System.Drawing.Point(9, 11)
        Me.optNoFormat.Name = "optNoFormat"
        Me.optNoFormat.Size = New System.Drawing.Size(48, 21)
        Me.optNoFormat.TabIndex = 0
        Me.optNoFormat.Text = "None"
        '
        'pgTotals
        '
        Me.pgTotals.Controls.Add(Me.grpFormat_TotalColumn)
        Me.pgTotals.Location = New System.Drawing.Point(1, 21)
        Me.pgTotals.Name = "pgTotals"
        Me.pgTotals.Padding = New System.Windows.Forms.Padding(3)
        Me.pgTotals.Size = New System.Drawing.Size(491, 92)
        Me.pgTotals.TabStop = True
        Me.pgTotals.Text = "Column Total"
        '
        'grpFormat_TotalColumn
        '
        Me.grpFormat_TotalColumn.BackColor = System.Drawing.Color.Transparent
        Me.grpFormat_TotalColumn.Controls.Add(Me.txtTextCustomFormat_TotalColumn)
        Me.grpFormat_TotalColumn.Controls.Add(Me.cboTextStandardFormats_TotalColumn)
        Me.grpFormat_TotalColumn.Controls.Add(Me.optTextColumnFormatCustom_TotalColumn)
        Me.grpFormat_TotalColumn.Controls.Add(Me.optTextColumnFormatStandard_TotalColumn)
        Me.grpFormat_TotalColumn.Controls.Add(Me.optNoFormat_TotalColumn)
        Me.grpFormat_TotalColumn.Location = New System.Drawing.Point(5, 2)
        Me.grpFormat_TotalColumn.Margin = New System.Windows.Forms.Padding(5)
        Me.grpFormat_TotalColumn.Name = "grpFormat_TotalColumn"
        Me.grpFormat_TotalColumn.Size = New System.Drawing.Size(477, 89)
        Me.grpFormat_TotalColumn.TabIndex = 0
        Me.grpFormat_TotalColumn.Text = " Format"
        '
        'txtTextCustomFormat_TotalColumn
        '
        Me.txtTextCustomFormat_TotalColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTextCustomFormat_TotalColumn.Enabled = False
        Me.txtTextCustomFormat_TotalColumn.Location = New System.Drawing.Point(124, 63)
        Me.txtTextCustomFormat_TotalColumn.Name = "txtTextCustomFormat_TotalColumn"
        Me.txtTextCustomFormat_TotalColumn.Size = New System.Drawing.Size(347, 21)
        Me.txtTextCustomFormat_TotalColumn.TabIndex = 4
        Me.txtTextCustomFormat_TotalColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboTextStandardFormats_TotalColumn
        '
        Me.cboTextStandardFormats_TotalColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextStandardFormats_TotalColumn.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboTextStandardFormats_TotalColumn_DesignTimeLayout.LayoutString = resources.GetString("cboTextStandardFormats_TotalColumn_DesignTimeLayout.LayoutString")
        Me.cboTextStandardFormats_TotalColumn.DesignTimeLayout = cboTextStandardFormats_TotalColumn_DesignTimeLayout
        Me.cboTextStandardFormats_TotalColumn.DisplayMember = "Description"
        Me.cboTextStandardFormats_TotalColumn.Enabled = False
        Me.cboTextStandardFormats_TotalColumn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStandardFormats_TotalColumn.Location = New System.Drawing.Point(124, 36)
        Me.cboTextStandardFormats_TotalColumn.Name = "cboTextStandardFormats_TotalColumn"
        Me.cboTextStandardFormats_TotalColumn.SelectedIndex = -1
        Me.cboTextStandardFormats_TotalColumn.SelectedItem = Nothing
        Me.cboTextStandardFormats_TotalColumn.Size = New System.Drawing.Size(347, 21)
        Me.cboTextStandardFormats_TotalColumn.TabIndex = 2
        Me.cboTextStandardFormats_TotalColumn.ValueMember = "ColumnFormatExpression"
        '
        'optTextColumnFormatCustom_TotalColumn
        '
        Me.optTextColumnFormatCustom_TotalColumn.Location = New System.Drawing.Point(9, 63)
        Me.optTextColumnFormatCustom_TotalColumn.Name = "optTextColumnFormatCustom_TotalColumn"
        Me.optTextColumnFormatCustom_TotalColumn.Size = New System.Drawing.Size(104, 21)
        Me.optTextColumnFormatCustom_TotalColumn.TabIndex = 3
        Me.optTextColumnFormatCustom_TotalColumn.Text = "Custom Format:"
        '
        'optTextColumnFormatStandard_TotalColumn
        '
        Me.optTextColumnFormatStandard_TotalColumn.Location = New System.Drawing.Point(9, 37)
        Me.optTextColumnFormatStandard_TotalColumn.Name = "optTextColumnFormatStandard_TotalColumn"
        Me.optTextColumnFormatStandard_TotalColumn.Size = New System.Drawing.Size(113, 21)
        Me.optTextColumnFormatStandard_TotalColumn.TabIndex = 1
        Me.optTextColumnFormatStandard_TotalColumn.Text = "Standard Format:"
        '
        'optNoFormat_TotalColumn
        '
        Me.optNoFormat_TotalColumn.Location = New System.Drawing.Point(9, 11)
        Me.optNoFormat_TotalColumn.Name = "optNoFormat_TotalColumn"
        Me.optNoFormat_TotalColumn.Size = New System.Drawing.Size(48, 21)
        Me.optNoFormat_TotalColumn.TabIndex = 0
        Me.optNoFormat_TotalColumn.Text = "None"
        '
        'grpLabelAttributes
        '
        Me.grpLabelAttributes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLabelAttributes.BackColor = System.Drawing.Color.Transparent
        Me.grpLabelAttributes.Controls.Add(Me.lblHeightInfo)
        Me.grpLabelAttributes.Controls.Add(Me.grpLabelAlign)
        Me.grpLabelAttributes.Controls.Add(Me.clrLabelBackColour)
        Me.grpLabelAttributes.Controls.Add(Me.clrLabelFontColour)
        Me.grpLabelAttributes.Controls.Add(Me.lblLabelFontColour)
        Me.grpLabelAttributes.Controls.Add(Me.lblLabelBackColour)
        Me.grpLabelAttributes.Controls.Add(Me.lblLabelFontStyle)
        Me.grpLabelAttributes.Controls.Add(Me.chkLabelFontBold)
        Me.grpLabelAttributes.Controls.Add(Me.chkLabelFontUnderline)
        Me.grpLabelAttributes.Controls.Add(Me.chkLabelFontItalic)
        Me.grpLabelAttributes.Controls.Add(Me.lblLabelFontSize)
        Me.grpLabelAttributes.Controls.Add(Me.txtLabelFontSize)
        Me.grpLabelAttributes.Controls.Add(Me.lblLabelFontName)
        Me.grpLabelAttributes.Controls.Add(Me.fpLabelFont)
        Me.grpLabelAttributes.Controls.Add(Me.grpOrientation)
        Me.grpLabelAttributes.Location = New System.Drawing.Point(7, 265)
        Me.grpLabelAttributes.Margin = New System.Windows.Forms.Padding(5)
        Me.grpLabelAttributes.Name = "grpLabelAttributes"
        Me.grpLabelAttributes.Size = New System.Drawing.Size(492, 136)
        Me.grpLabelAttributes.TabIndex = 3
        Me.grpLabelAttributes.Text = "Label Format"
        '
        'lblHeightInfo
        '
        Me.lblHeightInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblHeightInfo.ImageKey = "(none)"
        Me.lblHeightInfo.Location = New System.Drawing.Point(194, 159)
        Me.lblHeightInfo.Name = "lblHeightInfo"
        Me.lblHeightInfo.Size = New System.Drawing.Size(16, 15)
        Me.lblHeightInfo.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.lblHeightInfo, "NOTE: A change of label height will be applied to all report column labels")
        '
        'grpLabelAlign
        '
        Me.grpLabelAlign.BackColor = System.Drawing.Color.Transparent
        Me.grpLabelAlign.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignRight)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignCentre)
        Me.grpLabelAlign.Controls.Add(Me.optLabelAlignLeft)
        Me.grpLabelAlign.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelAlignID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.grpLabelAlign.Location = New System.Drawing.Point(348, 92)
        Me.grpLabelAlign.Name = "grpLabelAlign"
        Me.grpLabelAlign.Size = New System.Drawing.Size(136, 40)
        Me.grpLabelAlign.TabIndex = 13
        Me.grpLabelAlign.Text = "Label Align"
        '
        'optLabelAlignRight
        '
        Me.optLabelAlignRight.BackColor = System.Drawing.Color.Transparent
        Me.optLabelAlignRight.ImageIndex = 2
        Me.optLabelAlignRight.ImageList = Me.ImageList1
        Me.optLabelAlignRight.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignRight.Location = New System.Drawing.Point(100, 15)
        Me.optLabelAlignRight.Name = "optLabelAlignRight"
        Me.optLabelAlignRight.Size = New System.Drawing.Size(30, 21)
        Me.optLabelAlignRight.TabIndex = 2
        Me.optLabelAlignRight.Tag = "2"
        Me.optLabelAlignRight.Text = "Right"
        Me.optLabelAlignRight.ToolTipText = "Right Aligned"
        '
        'optLabelAlignCentre
        '
        Me.optLabelAlignCentre.ImageIndex = 1
        Me.optLabelAlignCentre.ImageList = Me.ImageList1
        Me.optLabelAlignCentre.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignCentre.Location = New System.Drawing.Point(56, 15)
        Me.optLabelAlignCentre.Name = "optLabelAlignCentre"
        Me.optLabelAlignCentre.Size = New System.Drawing.Size(31, 21)
        Me.optLabelAlignCentre.TabIndex = 1
        Me.optLabelAlignCentre.Tag = "1"
        Me.optLabelAlignCentre.Text = "Centre"
        Me.optLabelAlignCentre.ToolTipText = "Centred"
        '
        'optLabelAlignLeft
        '
        Me.optLabelAlignLeft.Checked = True
        Me.optLabelAlignLeft.ImageIndex = 0
        Me.optLabelAlignLeft.ImageList = Me.ImageList1
        Me.optLabelAlignLeft.ImageSize = New System.Drawing.Size(14, 11)
        Me.optLabelAlignLeft.Location = New System.Drawing.Point(13, 15)
        Me.optLabelAlignLeft.Name = "optLabelAlignLeft"
        Me.optLabelAlignLeft.Size = New System.Drawing.Size(31, 21)
        Me.optLabelAlignLeft.TabIndex = 0
        Me.optLabelAlignLeft.TabStop = True
        Me.optLabelAlignLeft.Tag = "0"
        Me.optLabelAlignLeft.Text = "Left"
        Me.optLabelAlignLeft.ToolTipText = "Left Aligned"
        '
        'clrLabelBackColour
        '
        Me.clrLabelBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrLabelBackColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ReportColumnDataTableBindingSource, "LabelBackColour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.clrLabelBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrLabelBackColour.Location = New System.Drawing.Point(347, 57)
        Me.clrLabelBackColour.Name = "clrLabelBackColour"
        Me.clrLabelBackColour.Size = New System.Drawing.Size(137, 30)
        Me.clrLabelBackColour.TabIndex = 11
        Me.clrLabelBackColour.Value = New System.Nullable(Of Integer)(0)
        '
        'clrLabelFontColour
        '
        Me.clrLabelFontColour.BackColor = System.Drawing.Color.Transparent
        Me.clrLabelFontColour.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ReportColumnDataTableBindingSource, "LabelFontColour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.clrLabelFontColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrLabelFontColour.Location = New System.Drawing.Point(79, 61)
        Me.clrLabelFontColour.Name = "clrLabelFontColour"
        Me.clrLabelFontColour.Size = New System.Drawing.Size(138, 30)
        Me.clrLabelFontColour.TabIndex = 9
        Me.clrLabelFontColour.Value = New System.Nullable(Of Integer)(0)
        '
        'lblLabelFontColour
        '
        Me.lblLabelFontColour.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontColour.Location = New System.Drawing.Point(6, 65)
        Me.lblLabelFontColour.Name = "lblLabelFontColour"
        Me.lblLabelFontColour.Size = New System.Drawing.Size(67, 21)
        Me.lblLabelFontColour.TabIndex = 8
        Me.lblLabelFontColour.Text = "Font Colour:"
        Me.lblLabelFontColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblLabelFontColour, "Default is Black if not specified here.")
        '
        'lblLabelBackColour
        '
        Me.lblLabelBackColour.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelBackColour.Location = New System.Drawing.Point(274, 63)
        Me.lblLabelBackColour.Name = "lblLabelBackColour"
        Me.lblLabelBackColour.Size = New System.Drawing.Size(67, 21)
        Me.lblLabelBackColour.TabIndex = 10
        Me.lblLabelBackColour.Text = "Back Colour:"
        Me.lblLabelBackColour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblLabelBackColour, "Default is White if not specified here.")
        '
        'lblLabelFontStyle
        '
        Me.lblLabelFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontStyle.Location = New System.Drawing.Point(6, 39)
        Me.lblLabelFontStyle.Name = "lblLabelFontStyle"
        Me.lblLabelFontStyle.Size = New System.Drawing.Size(61, 21)
        Me.lblLabelFontStyle.TabIndex = 4
        Me.lblLabelFontStyle.Text = "Font Style:"
        Me.lblLabelFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkLabelFontBold
        '
        Me.chkLabelFontBold.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontBold.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelIsBold", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkLabelFontBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontBold.Location = New System.Drawing.Point(80, 40)
        Me.chkLabelFontBold.Name = "chkLabelFontBold"
        Me.chkLabelFontBold.Size = New System.Drawing.Size(45, 21)
        Me.chkLabelFontBold.TabIndex = 5
        Me.chkLabelFontBold.Text = "Bold"
        '
        'chkLabelFontUnderline
        '
        Me.chkLabelFontUnderline.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontUnderline.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelIsUnderline", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkLabelFontUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontUnderline.Location = New System.Drawing.Point(179, 40)
        Me.chkLabelFontUnderline.Name = "chkLabelFontUnderline"
        Me.chkLabelFontUnderline.Size = New System.Drawing.Size(72, 21)
        Me.chkLabelFontUnderline.TabIndex = 7
        Me.chkLabelFontUnderline.Text = "Underline"
        '
        'chkLabelFontItalic
        '
        Me.chkLabelFontItalic.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelFontItalic.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelIsItalic", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkLabelFontItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFontItalic.Location = New System.Drawing.Point(131, 40)
        Me.chkLabelFontItalic.Name = "chkLabelFontItalic"
        Me.chkLabelFontItalic.Size = New System.Drawing.Size(48, 21)
        Me.chkLabelFontItalic.TabIndex = 6
        Me.chkLabelFontItalic.Text = "Italic"
        '
        'lblLabelFontSize
        '
        Me.lblLabelFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontSize.Location = New System.Drawing.Point(367, 14)
        Me.lblLabelFontSize.Name = "lblLabelFontSize"
        Me.lblLabelFontSize.Size = New System.Drawing.Size(57, 22)
        Me.lblLabelFontSize.TabIndex = 2
        Me.lblLabelFontSize.Text = "Font Size:"
        Me.lblLabelFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblLabelFontSize, "Default is '8' if not specified here.")
        '
        'txtLabelFontSize
        '
        Me.txtLabelFontSize.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelFontSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtLabelFontSize.Location = New System.Drawing.Point(430, 14)
        Me.txtLabelFontSize.Maximum = 32
        Me.txtLabelFontSize.Minimum = 6
        Me.txtLabelFontSize.Name = "txtLabelFontSize"
        Me.txtLabelFontSize.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtLabelFontSize.Size = New System.Drawing.Size(54, 21)
        Me.txtLabelFontSize.TabIndex = 3
        Me.txtLabelFontSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLabelFontSize.Value = 8
        '
        'lblLabelFontName
        '
        Me.lblLabelFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFontName.Location = New System.Drawing.Point(6, 14)
        Me.lblLabelFontName.Name = "lblLabelFontName"
        Me.lblLabelFontName.Size = New System.Drawing.Size(66, 22)
        Me.lblLabelFontName.TabIndex = 0
        Me.lblLabelFontName.Text = "Font Name:"
        Me.lblLabelFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblLabelFontName, "Default is 'Tahoma' if not specified here.")
        '
        'fpLabelFont
        '
        Me.fpLabelFont.AllowChangeFontSize = False
        Me.fpLabelFont.BindableValue = Nothing
        Me.fpLabelFont.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelFontName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.fpLabelFont.DropListFont = New System.Drawing.Font("Tahoma", 10.0!)
        Me.fpLabelFont.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fpLabelFont.HasText = False
        Me.fpLabelFont.Location = New System.Drawing.Point(80, 15)
        Me.fpLabelFont.Name = "fpLabelFont"
        Me.fpLabelFont.Size = New System.Drawing.Size(263, 21)
        Me.fpLabelFont.TabIndex = 1
        '
        'grpOrientation
        '
        Me.grpOrientation.BackColor = System.Drawing.Color.Transparent
        Me.grpOrientation.BindableValue = New System.Nullable(Of Integer)(0)
        Me.grpOrientation.Controls.Add(Me.optOrientationLeft)
        Me.grpOrientation.Controls.Add(Me.optOrientationNormal)
        Me.grpOrientation.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.ReportColumnDataTableBindingSource, "LabelOrientationID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.grpOrientation.Location = New System.Drawing.Point(219, 92)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.Size = New System.Drawing.Size(122, 40)
        Me.grpOrientation.TabIndex = 12
        Me.grpOrientation.Text = "Orientation"
        '
        'optOrientationLeft
        '
        Me.optOrientationLeft.Image = CType(resources.GetObject("optOrientationLeft.Image"), System.Drawing.Image)
        Me.optOrientationLeft.ImageSize = New System.Drawing.Size(29, 22)
        Me.optOrientationLeft.Location = New System.Drawing.Point(74, 12)
        Me.optOrientationLeft.Name = "optOrientationLeft"
        Me.optOrientationLeft.Size = New System.Drawing.Size(38, 26)
        Me.optOrientationLeft.TabIndex = 1
        Me.optOrientationLeft.Tag = "1"
        Me.optOrientationLeft.Text = "Left Side"
        '
        'optOrientationNormal
        '
        Me.optOrientationNormal.Checked = True
        Me.optOrientationNormal.ImageSize = New System.Drawing.Size(29, 22)
        Me.optOrientationNormal.Location = New System.Drawing.Point(11, 11)
        Me.optOrientationNormal.Name = "optOrientationNormal"
        Me.optOrientationNormal.Size = New System.Drawing.Size(56, 26)
        Me.optOrientationNormal.TabIndex = 0
        Me.optOrientationNormal.TabStop = True
        Me.optOrientationNormal.Tag = "0"
        Me.optOrientationNormal.Text = "Normal"
        '
        'pgAdvanced
        '
        Me.pgAdvanced.Controls.Add(Me.ReportAllocatedSubReportIDCccField)
        Me.pgAdvanced.Controls.Add(Me.grpReportColumnExpressionText)
        Me.pgAdvanced.Location = New System.Drawing.Point(1, 25)
        Me.pgAdvanced.Name = "pgAdvanced"
        Me.pgAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.pgAdvanced.Size = New System.Drawing.Size(505, 429)
        Me.pgAdvanced.TabStop = True
        Me.pgAdvanced.Text = "Advanced"
        '
        'ReportAllocatedSubReportIDCccField
        '
        Me.ReportAllocatedSubReportIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportAllocatedSubReportIDCccField.CaptionOverride = "Drill-through Report"
        Me.ReportAllocatedSubReportIDCccField.ColumnNameForBinding = "ReportAllocatedSubReportID"
        Me.ReportAllocatedSubReportIDCccField.CustomDataControlTooltipTextShowIcon = True
        Me.ReportAllocatedSubReportIDCccField.CustomFindButtonToolTipText = "Click to assign a Drill-through Report to this Report Column"
        Me.ReportAllocatedSubReportIDCccField.FindButtonIsEnabledOverride = True
        Me.ReportAllocatedSubReportIDCccField.Location = New System.Drawing.Point(18, 174)
        Me.ReportAllocatedSubReportIDCccField.Name = "ReportAllocatedSubReportIDCccField"
        Me.ReportAllocatedSubReportIDCccField.ShowFindButtonOverride = True
        Me.ReportAllocatedSubReportIDCccField.Size = New System.Drawing.Size(473, 23)
        Me.ReportAllocatedSubReportIDCccField.TabIndex = 2
        '
        'grpReportColumnExpressionText
        '
        Me.grpReportColumnExpressionText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpReportColumnExpressionText.BackColor = System.Drawing.Color.Transparent
        Me.grpReportColumnExpressionText.Controls.Add(Me.lblTextToDisplayInReportHelp)
        Me.grpReportColumnExpressionText.Controls.Add(Me.ReportColumnExpressionTextChart)
        Me.grpReportColumnExpressionText.Controls.Add(Me.ReportColumnExpressionText)
        Me.grpReportColumnExpressionText.Controls.Add(Me.chkUseTheSameExpressionForTheChart)
        Me.grpReportColumnExpressionText.Controls.Add(Me.optDisplayExpression)
        Me.grpReportColumnExpressionText.Controls.Add(Me.optDisplayColumnValue)
        Me.grpReportColumnExpressionText.Controls.Add(Me.lblReportColumnExpressionTextChart)
        Me.grpReportColumnExpressionText.Controls.Add(Me.lblReportColumnExpressionText)
        Me.grpReportColumnExpressionText.Location = New System.Drawing.Point(7, 3)
        Me.grpReportColumnExpressionText.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportColumnExpressionText.Name = "grpReportColumnExpressionText"
        Me.grpReportColumnExpressionText.Size = New System.Drawing.Size(491, 149)
        Me.grpReportColumnExpressionText.TabIndex = 10
        Me.grpReportColumnExpressionText.Text = "Text to display in the report"
        '
        'lblTextToDisplayInReportHelp
        '
        Me.lblTextToDisplayInReportHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTextToDisplayInReportHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblTextToDisplayInReportHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblTextToDisplayInReportHelp.Location = New System.Drawing.Point(469, 17)
        Me.lblTextToDisplayInReportHelp.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblTextToDisplayInReportHelp.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblTextToDisplayInReportHelp.Name = "lblTextToDisplayInReportHelp"
        Me.lblTextToDisplayInReportHelp.Size = New System.Drawing.Size(18, 18)
        Me.lblTextToDisplayInReportHelp.TabIndex = 17
        Me.lblTextToDisplayInReportHelp.Tooltip = "Only available for columns that are lists, defined with a lookup. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If ""Expression"" is select" & _
            "ed then the specified expression(s) will be used in the report instead of the und" & _
            "erlying column value."
        '
        'ReportColumnExpressionTextChart
        '
        Me.ReportColumnExpressionTextChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportColumnExpressionTextChart.Location = New System.Drawing.Point(140, 115)
        Me.ReportColumnExpressionTextChart.Margin = New System.Windows.Forms.Padding(4)
        Me.ReportColumnExpressionTextChart.Name = "ReportColumnExpressionTextChart"
        Me.ReportColumnExpressionTextChart.ReportColumnExpressionText = ""
        Me.ReportColumnExpressionTextChart.Size = New System.Drawing.Size(346, 23)
        Me.ReportColumnExpressionTextChart.TabIndex = 16
        '
        'ReportColumnExpressionText
        '
        Me.ReportColumnExpressionText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportColumnExpressionText.Location = New System.Drawing.Point(140, 50)
        Me.ReportColumnExpressionText.Margin = New System.Windows.Forms.Padding(4)
        Me.ReportColumnExpressionText.Name = "ReportColumnExpressionText"
        Me.ReportColumnExpressionText.ReportColumnExpressionText = ""
        Me.ReportColumnExpressionText.Size = New System.Drawing.Size(345, 23)
        Me.ReportColumnExpressionText.TabIndex = 15
        '
        'chkUseTheSameExpressionForTheChart
        '
        Me.chkUseTheSameExpressionForTheChart.Location = New System.Drawing.Point(10, 88)
        Me.chkUseTheSameExpressionForTheChart.Name = "chkUseTheSameExpressionForTheChart"
        Me.chkUseTheSameExpressionForTheChart.Size = New System.Drawing.Size(287, 23)
        Me.chkUseTheSameExpressionForTheChart.TabIndex = 14
        Me.chkUseTheSameExpressionForTheChart.Text = "Use the same expression from the Table for the Chart"
        '
        'optDisplayExpression
        '
        Me.optDisplayExpression.Location = New System.Drawing.Point(140, 20)
        Me.optDisplayExpression.Name = "optDisplayExpression"
        Me.optDisplayExpression.Size = New System.Drawing.Size(104, 23)
        Me.optDisplayExpression.TabIndex = 13
        Me.optDisplayExpression.Text = "Expression"
        '
        'optDisplayColumnValue
        '
        Me.optDisplayColumnValue.Location = New System.Drawing.Point(10, 21)
        Me.optDisplayColumnValue.Name = "optDisplayColumnValue"
        Me.optDisplayColumnValue.Size = New System.Drawing.Size(104, 23)
        Me.optDisplayColumnValue.TabIndex = 12
        Me.optDisplayColumnValue.Text = "Column Value"
        '
        'lblReportColumnExpressionTextChart
        '
        Me.lblReportColumnExpressionTextChart.AutoSize = True
        Me.lblReportColumnExpressionTextChart.Location = New System.Drawing.Point(7, 120)
        Me.lblReportColumnExpressionTextChart.Name = "lblReportColumnExpressionTextChart"
        Me.lblReportColumnExpressionTextChart.Size = New System.Drawing.Size(112, 13)
        Me.lblReportColumnExpressionTextChart.TabIndex = 11
        Me.lblReportColumnExpressionTextChart.Text = "Expression For Chart:"
        '
        'lblReportColumnExpressionText
        '
        Me.lblReportColumnExpressionText.AutoSize = True
        Me.lblReportColumnExpressionText.Location = New System.Drawing.Point(10, 54)
        Me.lblReportColumnExpressionText.Name = "lblReportColumnExpressionText"
        Me.lblReportColumnExpressionText.Size = New System.Drawing.Size(109, 13)
        Me.lblReportColumnExpressionText.TabIndex = 10
        Me.lblReportColumnExpressionText.Text = "Expression for Table:"
        '
        'tabIndicatorIcons
        '
        Me.tabIndicatorIcons.Controls.Add(Me.CccIndicatorSelectionPanel1)
        Me.tabIndicatorIcons.Location = New System.Drawing.Point(1, 21)
        Me.tabIndicatorIcons.Name = "tabIndicatorIcons"
        Me.tabIndicatorIcons.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIndicatorIcons.Size = New System.Drawing.Size(505, 433)
        Me.tabIndicatorIcons.TabStop = True
        Me.tabIndicatorIcons.Text = "Paper Layout Indicator Icons"
        '
        'CccIndicatorSelectionPanel1
        '
        Me.CccIndicatorSelectionPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccIndicatorSelectionPanel1.Location = New System.Drawing.Point(7, 7)
        Me.CccIndicatorSelectionPanel1.Name = "CccIndicatorSelectionPanel1"
        Me.CccIndicatorSelectionPanel1.Size = New System.Drawing.Size(492, 420)
        Me.CccIndicatorSelectionPanel1.TabIndex = 0
        '
        'CccReportBuilderColumnPreview1
        '
        Me.CccReportBuilderColumnPreview1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccReportBuilderColumnPreview1.AutoScroll = True
        Me.CccReportBuilderColumnPreview1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccReportBuilderColumnPreview1.Location = New System.Drawing.Point(6, 499)
        Me.CccReportBuilderColumnPreview1.Name = "CccReportBuilderColumnPreview1"
        Me.CccReportBuilderColumnPreview1.ShowHiddenColumns = True
        Me.CccReportBuilderColumnPreview1.Size = New System.Drawing.Size(508, 60)
        Me.CccReportBuilderColumnPreview1.TabIndex = 4
        '
        'lblInfoImage
        '
        Me.lblInfoImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoImage.BackColor = System.Drawing.Color.Transparent
        Me.lblInfoImage.Location = New System.Drawing.Point(254, 295)
        Me.lblInfoImage.Name = "lblInfoImage"
        Me.lblInfoImage.Size = New System.Drawing.Size(16, 15)
        Me.lblInfoImage.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Label1.Location = New System.Drawing.Point(492, 28)
        Me.Label1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.Label1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Tooltip = "Any Text/Label attributes not specifically entered here will be defaulted in as ap" & _
            "propriate. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(E.g. With default application" & _
            " font name and size etc.)"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 482)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Column Preview:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'CaptionCccField
        '
        Me.CaptionCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaptionCccField.AutoWidth = False
        Me.CaptionCccField.ColumnNameForBinding = "Caption"
        Me.CaptionCccField.CustomDataControlTooltipTextShowIcon = True
        Me.CaptionCccField.CustomFindButtonToolTipText = "Edit Caption (Allows Entering Multiline Captions)"
        Me.CaptionCccField.LabelWidth = 120
        Me.CaptionCccField.Location = New System.Drawing.Point(7, 3)
        Me.CaptionCccField.Name = "CaptionCccField"
        Me.CaptionCccField.ShowFindButtonOverride = True
        Me.CaptionCccField.Size = New System.Drawing.Size(506, 23)
        Me.CaptionCccField.SpellCheckingOverride = True
        Me.CaptionCccField.TabIndex = 18
        '
        'btnEditTotalsSQLExpression
        '
        Me.btnEditTotalsSQLExpression.Location = New System.Drawing.Point(463, 40)
        Me.btnEditTotalsSQLExpression.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditTotalsSQLExpression.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditTotalsSQLExpression.Name = "btnEditTotalsSQLExpression"
        Me.btnEditTotalsSQLExpression.Size = New System.Drawing.Size(26, 26)
        Me.btnEditTotalsSQLExpression.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnEditTotalsSQLExpression.TabIndex = 68
        Me.btnEditTotalsSQLExpression.Text = "..."
        '
        'CCCReportBuilder_ColumnProperties
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(520, 601)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.CaptionCccField)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tabAttributes)
        Me.Controls.Add(Me.CccReportBuilderColumnPreview1)
        Me.Controls.Add(Me.lblInfoImage)
        Me.Controls.Add(Me.Label4)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCReportBuilder_ColumnProperties"
        Me.ShowDetailsToolbar = True
        Me.Text = "Report Column Properties"
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.lblInfoImage, 0)
        Me.Controls.SetChildIndex(Me.CccReportBuilderColumnPreview1, 0)
        Me.Controls.SetChildIndex(Me.tabAttributes, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.CaptionCccField, 0)
        CType(Me.ReportColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAttributes.ResumeLayout(False)
        Me.pagColumnType.ResumeLayout(False)
        Me.pagColumnType.PerformLayout()
        Me.TableLayoutPanelColumnTypeAttributes.ResumeLayout(False)
        CType(Me.grpColumnSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColumnSize.ResumeLayout(False)
        CType(Me.grpColumnType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColumnType.ResumeLayout(False)
        CType(Me.grpTotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotals.ResumeLayout(False)
        CType(Me.grpHeadings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHeadings.ResumeLayout(False)
        CType(Me.grpShowAs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShowAs.ResumeLayout(False)
        Me.grpShowAs.PerformLayout()
        CType(Me.imgNumDenom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgFormat.ResumeLayout(False)
        CType(Me.grpTextAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextAttributes.ResumeLayout(False)
        Me.grpTextAttributes.PerformLayout()
        CType(Me.grpCaseToEnforce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCaseToEnforce.ResumeLayout(False)
        CType(Me.grpTextAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextAlign.ResumeLayout(False)
        CType(Me.tabFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFormat.ResumeLayout(False)
        Me.pgColumn.ResumeLayout(False)
        CType(Me.grpFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        CType(Me.cboTextStandardFormats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgTotals.ResumeLayout(False)
        CType(Me.grpFormat_TotalColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormat_TotalColumn.ResumeLayout(False)
        Me.grpFormat_TotalColumn.PerformLayout()
        CType(Me.cboTextStandardFormats_TotalColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLabelAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLabelAttributes.ResumeLayout(False)
        Me.grpLabelAttributes.PerformLayout()
        CType(Me.grpLabelAlign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLabelAlign.ResumeLayout(False)
        CType(Me.grpOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrientation.ResumeLayout(False)
        Me.pgAdvanced.ResumeLayout(False)
        CType(Me.grpReportColumnExpressionText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReportColumnExpressionText.ResumeLayout(False)
        Me.grpReportColumnExpressionText.PerformLayout()
        Me.tabIndicatorIcons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
