<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportBuilderStep_ChartLayout
    Inherits CCCBaseReportBuilderWizardStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cboChartType_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportBuilderStep_ChartLayout))
        Me.SplitContainerChart = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerColumns = New System.Windows.Forms.SplitContainer()
        Me.grdColumns = New CCCWinDataGrid()
        Me.btnPaperNotes = New Janus.Windows.EditControls.UIButton()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.ChartViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.grpChartLayout = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblShowLegend = New System.Windows.Forms.Label()
        Me.cboShowLegend = New Janus.Windows.EditControls.UIComboBox()
        Me.cboChart3DOptions = New Janus.Windows.EditControls.UIComboBox()
        Me.lblChart3DOptions = New System.Windows.Forms.Label()
        Me.lblScaleColour = New System.Windows.Forms.Label()
        Me.clrScaleColour = New CCCColourPicker()
        Me.lblFrameColour = New System.Windows.Forms.Label()
        Me.clrFrameColour = New CCCColourPicker()
        Me.lblBackColour = New System.Windows.Forms.Label()
        Me.clrBackColour = New CCCColourPicker()
        Me.txtMinRange = New CCCNumericEditBox()
        Me.txtMaxRange = New CCCNumericEditBox()
        Me.lblMinRange = New System.Windows.Forms.Label()
        Me.lblMaxRange = New System.Windows.Forms.Label()
        Me.cboTemplate = New Janus.Windows.EditControls.UIComboBox()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.ChartHeightUpDown = New System.Windows.Forms.NumericUpDown()
        Me.cboChartType = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.cboChartPalette = New Janus.Windows.EditControls.UIComboBox()
        Me.chkShowDataLabels = New Janus.Windows.EditControls.UICheckBox()
        Me.lblPalette = New System.Windows.Forms.Label()
        Me.chkShowBorders = New Janus.Windows.EditControls.UICheckBox()
        Me.lblChartType = New System.Windows.Forms.Label()
        Me.chkShowAxisLines = New Janus.Windows.EditControls.UICheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerPreviewReportDelay = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainerChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerChart.Panel1.SuspendLayout()
        Me.SplitContainerChart.Panel2.SuspendLayout()
        Me.SplitContainerChart.SuspendLayout()
        CType(Me.SplitContainerColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerColumns.Panel1.SuspendLayout()
        Me.SplitContainerColumns.Panel2.SuspendLayout()
        Me.SplitContainerColumns.SuspendLayout()
        CType(Me.grpChartLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChartLayout.SuspendLayout()
        CType(Me.ChartHeightUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChartType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerChart
        '
        Me.SplitContainerChart.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.SplitContainerChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerChart.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerChart.IsSplitterFixed = True
        Me.SplitContainerChart.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerChart.Name = "SplitContainerChart"
        '
        'SplitContainerChart.Panel1
        '
        Me.SplitContainerChart.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerChart.Panel1.Controls.Add(Me.SplitContainerColumns)
        Me.SplitContainerChart.Panel1MinSize = 176
        '
        'SplitContainerChart.Panel2
        '
        Me.SplitContainerChart.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerChart.Panel2.Controls.Add(Me.grpChartLayout)
        Me.SplitContainerChart.Panel2MinSize = 0
        Me.SplitContainerChart.Size = New System.Drawing.Size(753, 534)
        Me.SplitContainerChart.SplitterDistance = 568
        Me.SplitContainerChart.TabIndex = 15
        '
        'SplitContainerColumns
        '
        Me.SplitContainerColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerColumns.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerColumns.Name = "SplitContainerColumns"
        Me.SplitContainerColumns.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerColumns.Panel1
        '
        Me.SplitContainerColumns.Panel1.Controls.Add(Me.grdColumns)
        Me.SplitContainerColumns.Panel1MinSize = 70
        '
        'SplitContainerColumns.Panel2
        '
        Me.SplitContainerColumns.Panel2.Controls.Add(Me.btnPaperNotes)
        Me.SplitContainerColumns.Panel2.Controls.Add(Me.lblPreview)
        Me.SplitContainerColumns.Panel2.Controls.Add(Me.ChartViewer)
        Me.SplitContainerColumns.Panel2MinSize = 150
        Me.SplitContainerColumns.Size = New System.Drawing.Size(568, 534)
        Me.SplitContainerColumns.SplitterDistance = 177
        Me.SplitContainerColumns.SplitterWidth = 5
        Me.SplitContainerColumns.TabIndex = 0
        '
        'grdColumns
        '
        Me.grdColumns.AllowDefaultViews = TorbeRel.VallaDor.DefaultViewSettingsOptions.False
        Me.grdColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdColumns.BulkUpdatesCommand.IsEnabled = False
        Me.grdColumns.BulkUpdatesCommand.IsVisible = False
        Me.grdColumns.DeleteCommand.IsEnabled = False
        Me.grdColumns.DeleteCommand.IsVisible = False
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdColumns.ExportToExcelCommand.IsEnabled = False
        Me.grdColumns.ExportToExcelCommand.IsVisible = False
        Me.grdColumns.Location = New System.Drawing.Point(0, 0)
        Me.grdColumns.Name = "grdColumns"
        Me.grdColumns.NewRecordCommand.IsEnabled = False
        Me.grdColumns.NewRecordCommand.IsVisible = False
        Me.grdColumns.ShowButtonsPanel = False
        Me.grdColumns.Size = New System.Drawing.Size(568, 177)
        Me.grdColumns.SizeColumnstoFitGrid = True
        Me.grdColumns.TabIndex = 0
        Me.grdColumns.ViewDetailsCommand.DataEntryFormName = "CCCReportBuilderStep_ChartColumnsDetails"
        Me.grdColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdColumns.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdColumns.ViewSettingsCommand.IsVisible = False
        '
        'btnPaperNotes
        '
        Me.btnPaperNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPaperNotes.Location = New System.Drawing.Point(469, 314)
        Me.btnPaperNotes.Name = "btnPaperNotes"
        Me.btnPaperNotes.Size = New System.Drawing.Size(96, 32)
        Me.btnPaperNotes.TabIndex = 3
        Me.btnPaperNotes.Text = "&Notes..."
        Me.ToolTip1.SetToolTip(Me.btnPaperNotes, "Specify notes/comments to show the user on the last page of the paper report")
        '
        'lblPreview
        '
        Me.lblPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreview.Location = New System.Drawing.Point(73, 20)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(423, 119)
        Me.lblPreview.TabIndex = 1
        Me.lblPreview.Text = "No Preview Available"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChartViewer
        '
        Me.ChartViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartViewer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ChartViewer.DocumentMapWidth = 1
        Me.ChartViewer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChartViewer.LocalReport.EnableExternalImages = True
        Me.ChartViewer.LocalReport.EnableHyperlinks = True
        Me.ChartViewer.Location = New System.Drawing.Point(0, 1)
        Me.ChartViewer.Margin = New System.Windows.Forms.Padding(5, 0, 0, 5)
        Me.ChartViewer.Name = "ChartViewer"
        Me.ChartViewer.ShowBackButton = False
        Me.ChartViewer.ShowCredentialPrompts = False
        Me.ChartViewer.ShowDocumentMapButton = False
        Me.ChartViewer.ShowExportButton = False
        Me.ChartViewer.ShowFindControls = False
        Me.ChartViewer.ShowPageNavigationControls = False
        Me.ChartViewer.ShowParameterPrompts = False
        Me.ChartViewer.ShowPrintButton = False
        Me.ChartViewer.ShowPromptAreaButton = False
        Me.ChartViewer.ShowRefreshButton = False
        Me.ChartViewer.ShowStopButton = False
        Me.ChartViewer.ShowToolBar = False
        Me.ChartViewer.Size = New System.Drawing.Size(568, 309)
        Me.ChartViewer.TabIndex = 0
        '
        'grpChartLayout
        '
        Me.grpChartLayout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpChartLayout.Controls.Add(Me.lblShowLegend)
        Me.grpChartLayout.Controls.Add(Me.cboShowLegend)
        Me.grpChartLayout.Controls.Add(Me.cboChart3DOptions)
        Me.grpChartLayout.Controls.Add(Me.lblChart3DOptions)
        Me.grpChartLayout.Controls.Add(Me.lblScaleColour)
        Me.grpChartLayout.Controls.Add(Me.clrScaleColour)
        Me.grpChartLayout.Controls.Add(Me.lblFrameColour)
        Me.grpChartLayout.Controls.Add(Me.clrFrameColour)
        Me.grpChartLayout.Controls.Add(Me.lblBackColour)
        Me.grpChartLayout.Controls.Add(Me.clrBackColour)
        Me.grpChartLayout.Controls.Add(Me.txtMinRange)
        Me.grpChartLayout.Controls.Add(Me.txtMaxRange)
        Me.grpChartLayout.Controls.Add(Me.lblMinRange)
        Me.grpChartLayout.Controls.Add(Me.lblMaxRange)
        Me.grpChartLayout.Controls.Add(Me.cboTemplate)
        Me.grpChartLayout.Controls.Add(Me.lblTemplate)
        Me.grpChartLayout.Controls.Add(Me.lblHeight)
        Me.grpChartLayout.Controls.Add(Me.ChartHeightUpDown)
        Me.grpChartLayout.Controls.Add(Me.cboChartType)
        Me.grpChartLayout.Controls.Add(Me.cboChartPalette)
        Me.grpChartLayout.Controls.Add(Me.chkShowDataLabels)
        Me.grpChartLayout.Controls.Add(Me.lblPalette)
        Me.grpChartLayout.Controls.Add(Me.chkShowBorders)
        Me.grpChartLayout.Controls.Add(Me.lblChartType)
        Me.grpChartLayout.Controls.Add(Me.chkShowAxisLines)
        Me.grpChartLayout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpChartLayout.Location = New System.Drawing.Point(4, 0)
        Me.grpChartLayout.Margin = New System.Windows.Forms.Padding(5, 0, 7, 5)
        Me.grpChartLayout.Name = "grpChartLayout"
        Me.grpChartLayout.Size = New System.Drawing.Size(173, 529)
        Me.grpChartLayout.TabIndex = 0
        Me.grpChartLayout.Text = "Layout"
        '
        'lblShowLegend
        '
        Me.lblShowLegend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowLegend.Location = New System.Drawing.Point(3, 124)
        Me.lblShowLegend.Name = "lblShowLegend"
        Me.lblShowLegend.Size = New System.Drawing.Size(125, 13)
        Me.lblShowLegend.TabIndex = 6
        Me.lblShowLegend.Text = "Show Legend:"
        '
        'cboShowLegend
        '
        Me.cboShowLegend.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboShowLegend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboShowLegend.HoverMode = Janus.Windows.EditControls.HoverMode.Standard
        Me.cboShowLegend.Location = New System.Drawing.Point(4, 140)
        Me.cboShowLegend.Name = "cboShowLegend"
        Me.cboShowLegend.Size = New System.Drawing.Size(163, 21)
        Me.cboShowLegend.TabIndex = 7
        '
        'cboChart3DOptions
        '
        Me.cboChart3DOptions.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboChart3DOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChart3DOptions.HoverMode = Janus.Windows.EditControls.HoverMode.Standard
        Me.cboChart3DOptions.Location = New System.Drawing.Point(5, 240)
        Me.cboChart3DOptions.Name = "cboChart3DOptions"
        Me.cboChart3DOptions.Size = New System.Drawing.Size(163, 21)
        Me.cboChart3DOptions.TabIndex = 12
        '
        'lblChart3DOptions
        '
        Me.lblChart3DOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChart3DOptions.Location = New System.Drawing.Point(2, 226)
        Me.lblChart3DOptions.Name = "lblChart3DOptions"
        Me.lblChart3DOptions.Size = New System.Drawing.Size(125, 13)
        Me.lblChart3DOptions.TabIndex = 11
        Me.lblChart3DOptions.Text = "3D Options:"
        '
        'lblScaleColour
        '
        Me.lblScaleColour.AutoSize = True
        Me.lblScaleColour.Location = New System.Drawing.Point(4, 345)
        Me.lblScaleColour.Name = "lblScaleColour"
        Me.lblScaleColour.Size = New System.Drawing.Size(70, 13)
        Me.lblScaleColour.TabIndex = 17
        Me.lblScaleColour.Text = "Scale Colour:"
        '
        'clrScaleColour
        '
        Me.clrScaleColour.BackColor = System.Drawing.Color.Transparent
        Me.clrScaleColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrScaleColour.Location = New System.Drawing.Point(6, 361)
        Me.clrScaleColour.Name = "clrScaleColour"
        Me.clrScaleColour.Size = New System.Drawing.Size(122, 23)
        Me.clrScaleColour.TabIndex = 18
        Me.clrScaleColour.Value = CType(0, Integer?)
        '
        'lblFrameColour
        '
        Me.lblFrameColour.AutoSize = True
        Me.lblFrameColour.Location = New System.Drawing.Point(3, 304)
        Me.lblFrameColour.Name = "lblFrameColour"
        Me.lblFrameColour.Size = New System.Drawing.Size(75, 13)
        Me.lblFrameColour.TabIndex = 15
        Me.lblFrameColour.Text = "Frame Colour:"
        '
        'clrFrameColour
        '
        Me.clrFrameColour.BackColor = System.Drawing.Color.Transparent
        Me.clrFrameColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrFrameColour.Location = New System.Drawing.Point(5, 320)
        Me.clrFrameColour.Name = "clrFrameColour"
        Me.clrFrameColour.Size = New System.Drawing.Size(122, 23)
        Me.clrFrameColour.TabIndex = 16
        Me.clrFrameColour.Value = CType(0, Integer?)
        '
        'lblBackColour
        '
        Me.lblBackColour.AutoSize = True
        Me.lblBackColour.Location = New System.Drawing.Point(3, 264)
        Me.lblBackColour.Name = "lblBackColour"
        Me.lblBackColour.Size = New System.Drawing.Size(67, 13)
        Me.lblBackColour.TabIndex = 13
        Me.lblBackColour.Text = "Back Colour:"
        '
        'clrBackColour
        '
        Me.clrBackColour.BackColor = System.Drawing.Color.Transparent
        Me.clrBackColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrBackColour.Location = New System.Drawing.Point(5, 280)
        Me.clrBackColour.Name = "clrBackColour"
        Me.clrBackColour.Size = New System.Drawing.Size(122, 23)
        Me.clrBackColour.TabIndex = 14
        Me.clrBackColour.Value = CType(0, Integer?)
        '
        'txtMinRange
        '
        Me.txtMinRange.Location = New System.Drawing.Point(4, 403)
        Me.txtMinRange.MaxValue = Nothing
        Me.txtMinRange.MinValue = Nothing
        Me.txtMinRange.Name = "txtMinRange"
        Me.txtMinRange.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetValueToMinValue
        Me.txtMinRange.Size = New System.Drawing.Size(81, 21)
        Me.txtMinRange.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.txtMinRange, "The end value of the scale.")
        Me.txtMinRange.Value = Nothing
        '
        'txtMaxRange
        '
        Me.txtMaxRange.Location = New System.Drawing.Point(4, 443)
        Me.txtMaxRange.MaxValue = Nothing
        Me.txtMaxRange.MinValue = Nothing
        Me.txtMaxRange.Name = "txtMaxRange"
        Me.txtMaxRange.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetValueToMinValue
        Me.txtMaxRange.Size = New System.Drawing.Size(81, 21)
        Me.txtMaxRange.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.txtMaxRange, "The start value of the scale.")
        Me.txtMaxRange.Value = Nothing
        '
        'lblMinRange
        '
        Me.lblMinRange.AutoSize = True
        Me.lblMinRange.Location = New System.Drawing.Point(2, 387)
        Me.lblMinRange.Name = "lblMinRange"
        Me.lblMinRange.Size = New System.Drawing.Size(61, 13)
        Me.lblMinRange.TabIndex = 19
        Me.lblMinRange.Text = "Min Range:"
        '
        'lblMaxRange
        '
        Me.lblMaxRange.AutoSize = True
        Me.lblMaxRange.Location = New System.Drawing.Point(4, 427)
        Me.lblMaxRange.Name = "lblMaxRange"
        Me.lblMaxRange.Size = New System.Drawing.Size(65, 13)
        Me.lblMaxRange.TabIndex = 21
        Me.lblMaxRange.Text = "Max Range:"
        '
        'cboTemplate
        '
        Me.cboTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboTemplate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTemplate.Location = New System.Drawing.Point(5, 501)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(163, 21)
        Me.cboTemplate.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.cboTemplate, "The template to apply")
        '
        'lblTemplate
        '
        Me.lblTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(2, 483)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(60, 16)
        Me.lblTemplate.TabIndex = 23
        Me.lblTemplate.Text = "Template:"
        '
        'lblHeight
        '
        Me.lblHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeight.Location = New System.Drawing.Point(3, 104)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(77, 16)
        Me.lblHeight.TabIndex = 4
        Me.lblHeight.Text = "Chart Height:"
        '
        'ChartHeightUpDown
        '
        Me.ChartHeightUpDown.DecimalPlaces = 2
        Me.ChartHeightUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChartHeightUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.ChartHeightUpDown.Location = New System.Drawing.Point(105, 102)
        Me.ChartHeightUpDown.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.ChartHeightUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ChartHeightUpDown.Name = "ChartHeightUpDown"
        Me.ChartHeightUpDown.Size = New System.Drawing.Size(68, 21)
        Me.ChartHeightUpDown.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.ChartHeightUpDown, "Select the overall height (in cm) for the chart")
        Me.ChartHeightUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboChartType
        '
        Me.cboChartType.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboChartType_DesignTimeLayout.LayoutString = resources.GetString("cboChartType_DesignTimeLayout.LayoutString")
        Me.cboChartType.DesignTimeLayout = cboChartType_DesignTimeLayout
        Me.cboChartType.DisplayMember = "Description"
        Me.cboChartType.HoverMode = Janus.Windows.GridEX.HoverMode.Highlight
        Me.cboChartType.Location = New System.Drawing.Point(5, 30)
        Me.cboChartType.Name = "cboChartType"
        Me.cboChartType.SelectedIndex = -1
        Me.cboChartType.SelectedItem = Nothing
        Me.cboChartType.Size = New System.Drawing.Size(163, 21)
        Me.cboChartType.TabIndex = 1
        Me.cboChartType.ValueMember = "ChartTypeID"
        '
        'cboChartPalette
        '
        Me.cboChartPalette.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboChartPalette.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChartPalette.HoverMode = Janus.Windows.EditControls.HoverMode.Standard
        Me.cboChartPalette.Location = New System.Drawing.Point(5, 75)
        Me.cboChartPalette.Name = "cboChartPalette"
        Me.cboChartPalette.Size = New System.Drawing.Size(163, 21)
        Me.cboChartPalette.TabIndex = 3
        '
        'chkShowDataLabels
        '
        Me.chkShowDataLabels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowDataLabels.Location = New System.Drawing.Point(5, 185)
        Me.chkShowDataLabels.Name = "chkShowDataLabels"
        Me.chkShowDataLabels.Size = New System.Drawing.Size(132, 13)
        Me.chkShowDataLabels.TabIndex = 9
        Me.chkShowDataLabels.Text = "Show Data Labels"
        '
        'lblPalette
        '
        Me.lblPalette.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPalette.Location = New System.Drawing.Point(2, 61)
        Me.lblPalette.Name = "lblPalette"
        Me.lblPalette.Size = New System.Drawing.Size(125, 13)
        Me.lblPalette.TabIndex = 2
        Me.lblPalette.Text = "Chart Palette:"
        '
        'chkShowBorders
        '
        Me.chkShowBorders.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowBorders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowBorders.Location = New System.Drawing.Point(5, 206)
        Me.chkShowBorders.Name = "chkShowBorders"
        Me.chkShowBorders.Size = New System.Drawing.Size(132, 13)
        Me.chkShowBorders.TabIndex = 10
        Me.chkShowBorders.Text = "Show Borders"
        Me.chkShowBorders.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblChartType
        '
        Me.lblChartType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChartType.Location = New System.Drawing.Point(2, 15)
        Me.lblChartType.Name = "lblChartType"
        Me.lblChartType.Size = New System.Drawing.Size(125, 16)
        Me.lblChartType.TabIndex = 0
        Me.lblChartType.Text = "Chart Type:"
        '
        'chkShowAxisLines
        '
        Me.chkShowAxisLines.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowAxisLines.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowAxisLines.Location = New System.Drawing.Point(5, 165)
        Me.chkShowAxisLines.Name = "chkShowAxisLines"
        Me.chkShowAxisLines.Size = New System.Drawing.Size(132, 13)
        Me.chkShowAxisLines.TabIndex = 8
        Me.chkShowAxisLines.Text = "Show Lines"
        Me.chkShowAxisLines.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'TimerPreviewReportDelay
        '
        Me.TimerPreviewReportDelay.Interval = 500
        '
        'CCCReportBuilderStep_ChartLayout
        '
        Me.Controls.Add(Me.SplitContainerChart)
        Me.Name = "CCCReportBuilderStep_ChartLayout"
        Me.Size = New System.Drawing.Size(753, 534)
        Me.StepDescription = "Choose X Axis and Data columns for the Chart. Also specify the layout..."
        Me.StepName = "Chart Layout"
        Me.SplitContainerChart.Panel1.ResumeLayout(False)
        Me.SplitContainerChart.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerChart.ResumeLayout(False)
        Me.SplitContainerColumns.Panel1.ResumeLayout(False)
        Me.SplitContainerColumns.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerColumns.ResumeLayout(False)
        CType(Me.grpChartLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChartLayout.ResumeLayout(False)
        Me.grpChartLayout.PerformLayout()
        CType(Me.ChartHeightUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChartType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerChart As System.Windows.Forms.SplitContainer
    Friend WithEvents grpChartLayout As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cboChartPalette As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkShowDataLabels As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblPalette As System.Windows.Forms.Label
    Friend WithEvents chkShowBorders As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblChartType As System.Windows.Forms.Label
    Friend WithEvents chkShowAxisLines As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents cboChartType As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents ChartHeightUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents cboTemplate As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents SplitContainerColumns As System.Windows.Forms.SplitContainer
    Friend WithEvents ChartViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents lblMinRange As System.Windows.Forms.Label
    Friend WithEvents lblMaxRange As System.Windows.Forms.Label
    Friend WithEvents txtMaxRange As CCCNumericEditBox
    Friend WithEvents txtMinRange As CCCNumericEditBox
    Friend WithEvents TimerPreviewReportDelay As System.Windows.Forms.Timer
    Public WithEvents grdColumns As CCCWinDataGrid
    Friend WithEvents lblBackColour As System.Windows.Forms.Label
    Friend WithEvents clrBackColour As CCCColourPicker
    Friend WithEvents lblFrameColour As System.Windows.Forms.Label
    Friend WithEvents clrFrameColour As CCCColourPicker
    Friend WithEvents lblScaleColour As System.Windows.Forms.Label
    Friend WithEvents clrScaleColour As CCCColourPicker
    Friend WithEvents cboChart3DOptions As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblChart3DOptions As System.Windows.Forms.Label
    Friend WithEvents cboShowLegend As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblShowLegend As System.Windows.Forms.Label
    Friend WithEvents btnPaperNotes As Janus.Windows.EditControls.UIButton

End Class
