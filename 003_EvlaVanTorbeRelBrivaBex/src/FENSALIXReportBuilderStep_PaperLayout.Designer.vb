Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_PaperLayout
    Inherits FENSALIXBaseReportBuilderWizardStep

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PaperLayout))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPaperNotes = New Janus.Windows.EditControls.UIButton()
        Me.SpaceUpDown = New System.Windows.Forms.NumericUpDown()
        Me.IndentSizeUpDown = New System.Windows.Forms.NumericUpDown()
        Me.cboTemplate = New Janus.Windows.EditControls.UIComboBox()
        Me.btnSubReports = New Janus.Windows.EditControls.UIButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TimerPreviewReportDelay = New System.Windows.Forms.Timer(Me.components)
        Me.pnlLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.grpOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnTitleFormat = New Janus.Windows.EditControls.UIButton()
        Me.tabLayout = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagAuto = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkShowLines = New Janus.Windows.EditControls.UICheckBox()
        Me.grpDataRegion = New Janus.Windows.EditControls.UIGroupBox()
        Me.optTabular = New Janus.Windows.EditControls.UIRadioButton()
        Me.tabAuto = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagTabular = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpHeadingOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkUseDrillDownByDefault = New Janus.Windows.EditControls.UICheckBox()
        Me.lblHeadingSpace = New System.Windows.Forms.Label()
        Me.chkRepeatHeadingLabels = New Janus.Windows.EditControls.UICheckBox()
        Me.lblIndentSize = New System.Windows.Forms.Label()
        Me.pagMatrix = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkHideStatLabel = New Janus.Windows.EditControls.UICheckBox()
        Me.grpStatOrientation = New Janus.Windows.EditControls.UIGroupBox()
        Me.optHorizontal = New Janus.Windows.EditControls.UIRadioButton()
        Me.optVertical = New Janus.Windows.EditControls.UIRadioButton()
        Me.btnMatrixColumns = New Janus.Windows.EditControls.UIButton()
        Me.optMatrix = New Janus.Windows.EditControls.UIRadioButton()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.pagCustom = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkCustomRDLUpdateDataSetsAndDataSources = New Janus.Windows.EditControls.UICheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReportBuilderLink = New System.Windows.Forms.LinkLabel()
        Me.btnImportLayout = New Janus.Windows.EditControls.UIButton()
        Me.btnExportLayout = New Janus.Windows.EditControls.UIButton()
        Me.optCustom = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAutomatic = New Janus.Windows.EditControls.UIRadioButton()
        Me.PaperReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        CType(Me.SpaceUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IndentSizeUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLayout.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.tabLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayout.SuspendLayout()
        Me.pagAuto.SuspendLayout()
        CType(Me.grpDataRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataRegion.SuspendLayout()
        CType(Me.tabAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAuto.SuspendLayout()
        Me.pagTabular.SuspendLayout()
        CType(Me.grpHeadingOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHeadingOptions.SuspendLayout()
        Me.pagMatrix.SuspendLayout()
        CType(Me.grpStatOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatOrientation.SuspendLayout()
        Me.pagCustom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPaperNotes
        '
        Me.btnPaperNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPaperNotes.Location = New System.Drawing.Point(498, 9)
        Me.btnPaperNotes.Name = "btnPaperNotes"
        Me.btnPaperNotes.Size = New System.Drawing.Size(96, 32)
        Me.btnPaperNotes.TabIndex = 2
        Me.btnPaperNotes.Text = "&Notes..."
        Me.ToolTip1.SetToolTip(Me.btnPaperNotes, "Specify notes/comments to show the user on the last page of the paper report")
        '
        'SpaceUpDown
        '
        Me.SpaceUpDown.DecimalPlaces = 2
        Me.SpaceUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpaceUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.SpaceUpDown.Location = New System.Drawing.Point(260, 15)
        Me.SpaceUpDown.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.SpaceUpDown.Name = "SpaceUpDown"
        Me.SpaceUpDown.Size = New System.Drawing.Size(58, 21)
        Me.SpaceUpDown.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.SpaceUpDown, "How much to indent the data relative to the headings (cm)")
        '
        'IndentSizeUpDown
        '
        Me.IndentSizeUpDown.DecimalPlaces = 2
        Me.IndentSizeUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IndentSizeUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.IndentSizeUpDown.Location = New System.Drawing.Point(78, 15)
        Me.IndentSizeUpDown.Name = "IndentSizeUpDown"
        Me.IndentSizeUpDown.Size = New System.Drawing.Size(58, 21)
        Me.IndentSizeUpDown.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.IndentSizeUpDown, "How much to indent the data relative to the headings (cm)")
        '
        'cboTemplate
        '
        Me.cboTemplate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTemplate.Location = New System.Drawing.Point(66, 3)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(182, 21)
        Me.cboTemplate.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboTemplate, "The template to apply")
        '
        'btnSubReports
        '
        Me.btnSubReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubReports.Location = New System.Drawing.Point(702, 9)
        Me.btnSubReports.Name = "btnSubReports"
        Me.btnSubReports.Size = New System.Drawing.Size(96, 32)
        Me.btnSubReports.TabIndex = 5
        Me.btnSubReports.Text = "&Sub-Reports..."
        Me.btnSubReports.ToolTipText = "Manage Sub-Reports and Drill-Through Reports for this Report Layout"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Report Layout files|*.rdlc;*.rdl|All Files|*.*"
        Me.OpenFileDialog1.Title = "Select a report layout file to import"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "rdl"
        Me.SaveFileDialog1.Filter = "Report Layout files|*.rdlc;*.rdl|All Files|*.*"
        Me.SaveFileDialog1.Title = "Export report layout to file"
        '
        'TimerPreviewReportDelay
        '
        Me.TimerPreviewReportDelay.Interval = 1000
        '
        'pnlLayout
        '
        Me.pnlLayout.ColumnCount = 1
        Me.pnlLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlLayout.Controls.Add(Me.grpOptions, 0, 0)
        Me.pnlLayout.Controls.Add(Me.PaperReportViewer, 0, 1)
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.Location = New System.Drawing.Point(0, 0)
        Me.pnlLayout.Name = "pnlLayout"
        Me.pnlLayout.RowCount = 2
        Me.pnlLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.pnlLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlLayout.Size = New System.Drawing.Size(810, 428)
        Me.pnlLayout.TabIndex = 0
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.btnSubReports)
        Me.grpOptions.Controls.Add(Me.btnPaperNotes)
        Me.grpOptions.Controls.Add(Me.btnTitleFormat)
        Me.grpOptions.Controls.Add(Me.tabLayout)
        Me.grpOptions.Controls.Add(Me.optCustom)
        Me.grpOptions.Controls.Add(Me.optAutomatic)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(3, 3)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(804, 174)
        Me.grpOptions.TabIndex = 0
        Me.grpOptions.Text = "Layout Options"
        '
        'btnTitleFormat
        '
        Me.btnTitleFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTitleFormat.Location = New System.Drawing.Point(600, 9)
        Me.btnTitleFormat.Name = "btnTitleFormat"
        Me.btnTitleFormat.Size = New System.Drawing.Size(96, 32)
        Me.btnTitleFormat.TabIndex = 3
        Me.btnTitleFormat.Text = "&Title Format ..."
        Me.btnTitleFormat.ToolTipText = "Edit fonts and colours for the Report Title"
        '
        'tabLayout
        '
        Me.tabLayout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayout.BackColor = System.Drawing.Color.Transparent
        Me.tabLayout.FlatBorderColor = System.Drawing.Color.Transparent
        Me.tabLayout.ItemSize = New System.Drawing.Size(0, 8)
        Me.tabLayout.Location = New System.Drawing.Point(6, 39)
        Me.tabLayout.Name = "tabLayout"
        Me.tabLayout.PageBorder = Janus.Windows.UI.Tab.PageBorder.Custom
        Me.tabLayout.Size = New System.Drawing.Size(792, 131)
        Me.tabLayout.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabLayout.TabIndex = 4
        Me.tabLayout.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagAuto, Me.pagCustom})
        Me.tabLayout.TabStop = False
        Me.tabLayout.UseThemes = False
        Me.tabLayout.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Standard
        '
        'pagAuto
        '
        Me.pagAuto.Controls.Add(Me.chkShowLines)
        Me.pagAuto.Controls.Add(Me.grpDataRegion)
        Me.pagAuto.Controls.Add(Me.cboTemplate)
        Me.pagAuto.Controls.Add(Me.lblTemplate)
        Me.pagAuto.Location = New System.Drawing.Point(0, 10)
        Me.pagAuto.Name = "pagAuto"
        Me.pagAuto.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAuto.Size = New System.Drawing.Size(792, 121)
        Me.pagAuto.TabStop = True
        Me.pagAuto.Text = "Automatic Options"
        '
        'chkShowLines
        '
        Me.chkShowLines.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLines.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowLines.Location = New System.Drawing.Point(261, 0)
        Me.chkShowLines.Margin = New System.Windows.Forms.Padding(0)
        Me.chkShowLines.Name = "chkShowLines"
        Me.chkShowLines.Size = New System.Drawing.Size(158, 29)
        Me.chkShowLines.TabIndex = 2
        Me.chkShowLines.Text = "Show separating lines in the main body of the report"
        Me.chkShowLines.ToolTipText = "Show separating lines on the report"
        '
        'grpDataRegion
        '
        Me.grpDataRegion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataRegion.BackColor = System.Drawing.Color.Transparent
        Me.grpDataRegion.Controls.Add(Me.optTabular)
        Me.grpDataRegion.Controls.Add(Me.tabAuto)
        Me.grpDataRegion.Controls.Add(Me.optMatrix)
        Me.grpDataRegion.Location = New System.Drawing.Point(6, 26)
        Me.grpDataRegion.Name = "grpDataRegion"
        Me.grpDataRegion.Size = New System.Drawing.Size(786, 93)
        Me.grpDataRegion.TabIndex = 6
        Me.grpDataRegion.Text = "Style Options"
        '
        'optTabular
        '
        Me.optTabular.BackColor = System.Drawing.Color.Transparent
        Me.optTabular.Checked = True
        Me.optTabular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTabular.Location = New System.Drawing.Point(13, 17)
        Me.optTabular.Name = "optTabular"
        Me.optTabular.Size = New System.Drawing.Size(66, 15)
        Me.optTabular.TabIndex = 3
        Me.optTabular.TabStop = True
        Me.optTabular.Text = "Tabular"
        Me.optTabular.ToolTipText = "Tabular layout style"
        '
        'tabAuto
        '
        Me.tabAuto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabAuto.BackColor = System.Drawing.Color.Transparent
        Me.tabAuto.ItemSize = New System.Drawing.Size(0, 8)
        Me.tabAuto.Location = New System.Drawing.Point(6, 38)
        Me.tabAuto.Name = "tabAuto"
        Me.tabAuto.PageBorder = Janus.Windows.UI.Tab.PageBorder.Custom
        Me.tabAuto.Size = New System.Drawing.Size(774, 49)
        Me.tabAuto.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabAuto.TabIndex = 5
        Me.tabAuto.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagTabular, Me.pagMatrix})
        Me.tabAuto.TabStop = False
        Me.tabAuto.UseThemes = False
        Me.tabAuto.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Standard
        '
        'pagTabular
        '
        Me.pagTabular.Controls.Add(Me.grpHeadingOptions)
        Me.pagTabular.Location = New System.Drawing.Point(0, 10)
        Me.pagTabular.Name = "pagTabular"
        Me.pagTabular.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTabular.Size = New System.Drawing.Size(774, 39)
        Me.pagTabular.TabStop = True
        Me.pagTabular.Text = "Tabular Options"
        '
        'grpHeadingOptions
        '
        Me.grpHeadingOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHeadingOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpHeadingOptions.Controls.Add(Me.chkUseDrillDownByDefault)
        Me.grpHeadingOptions.Controls.Add(Me.SpaceUpDown)
        Me.grpHeadingOptions.Controls.Add(Me.lblHeadingSpace)
        Me.grpHeadingOptions.Controls.Add(Me.IndentSizeUpDown)
        Me.grpHeadingOptions.Controls.Add(Me.chkRepeatHeadingLabels)
        Me.grpHeadingOptions.Controls.Add(Me.lblIndentSize)
        Me.grpHeadingOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHeadingOptions.Location = New System.Drawing.Point(6, -1)
        Me.grpHeadingOptions.Margin = New System.Windows.Forms.Padding(6)
        Me.grpHeadingOptions.Name = "grpHeadingOptions"
        Me.grpHeadingOptions.Size = New System.Drawing.Size(768, 40)
        Me.grpHeadingOptions.TabIndex = 0
        Me.grpHeadingOptions.Text = "Heading Options"
        '
        'chkUseDrillDownByDefault
        '
        Me.chkUseDrillDownByDefault.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseDrillDownByDefault.Location = New System.Drawing.Point(450, 9)
        Me.chkUseDrillDownByDefault.Name = "chkUseDrillDownByDefault"
        Me.chkUseDrillDownByDefault.Size = New System.Drawing.Size(111, 28)
        Me.chkUseDrillDownByDefault.TabIndex = 33
        Me.chkUseDrillDownByDefault.Text = "Headings collapsible by default"
        Me.chkUseDrillDownByDefault.ToolTipText = "Display headings as collapsible by default"
        '
        'lblHeadingSpace
        '
        Me.lblHeadingSpace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadingSpace.Location = New System.Drawing.Point(145, 17)
        Me.lblHeadingSpace.Name = "lblHeadingSpace"
        Me.lblHeadingSpace.Size = New System.Drawing.Size(109, 15)
        Me.lblHeadingSpace.TabIndex = 2
        Me.lblHeadingSpace.Text = "Space after Heading:"
        '
        'chkRepeatHeadingLabels
        '
        Me.chkRepeatHeadingLabels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRepeatHeadingLabels.Location = New System.Drawing.Point(324, 9)
        Me.chkRepeatHeadingLabels.Name = "chkRepeatHeadingLabels"
        Me.chkRepeatHeadingLabels.Size = New System.Drawing.Size(120, 28)
        Me.chkRepeatHeadingLabels.TabIndex = 4
        Me.chkRepeatHeadingLabels.Text = "Column labels under each heading"
        Me.chkRepeatHeadingLabels.ToolTipText = "Show column headings under each report heading, not checking this results in the " &
    "column headings being listed only once above all the data"
        '
        'lblIndentSize
        '
        Me.lblIndentSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndentSize.Location = New System.Drawing.Point(9, 17)
        Me.lblIndentSize.Name = "lblIndentSize"
        Me.lblIndentSize.Size = New System.Drawing.Size(67, 15)
        Me.lblIndentSize.TabIndex = 0
        Me.lblIndentSize.Text = "Indent (cm):"
        '
        'pagMatrix
        '
        Me.pagMatrix.Controls.Add(Me.chkHideStatLabel)
        Me.pagMatrix.Controls.Add(Me.grpStatOrientation)
        Me.pagMatrix.Controls.Add(Me.btnMatrixColumns)
        Me.pagMatrix.Location = New System.Drawing.Point(0, 10)
        Me.pagMatrix.Name = "pagMatrix"
        Me.pagMatrix.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMatrix.Size = New System.Drawing.Size(603, 39)
        Me.pagMatrix.TabStop = True
        Me.pagMatrix.Text = "Matrix (Pivot Table) Options"
        '
        'chkHideStatLabel
        '
        Me.chkHideStatLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideStatLabel.Location = New System.Drawing.Point(315, 7)
        Me.chkHideStatLabel.Name = "chkHideStatLabel"
        Me.chkHideStatLabel.Size = New System.Drawing.Size(156, 29)
        Me.chkHideStatLabel.TabIndex = 6
        Me.chkHideStatLabel.Text = "Hide Labels on Stat columns when only one stat column"
        Me.chkHideStatLabel.ToolTipText = "Hide Labels on Stat columns when only one stat column"
        '
        'grpStatOrientation
        '
        Me.grpStatOrientation.BackColor = System.Drawing.Color.Transparent
        Me.grpStatOrientation.Controls.Add(Me.optHorizontal)
        Me.grpStatOrientation.Controls.Add(Me.optVertical)
        Me.grpStatOrientation.Location = New System.Drawing.Point(110, 1)
        Me.grpStatOrientation.Margin = New System.Windows.Forms.Padding(6)
        Me.grpStatOrientation.Name = "grpStatOrientation"
        Me.grpStatOrientation.Size = New System.Drawing.Size(196, 36)
        Me.grpStatOrientation.TabIndex = 0
        Me.grpStatOrientation.Text = "Statistical Column Orientation"
        '
        'optHorizontal
        '
        Me.optHorizontal.BackColor = System.Drawing.Color.Transparent
        Me.optHorizontal.Checked = True
        Me.optHorizontal.Location = New System.Drawing.Point(16, 15)
        Me.optHorizontal.Name = "optHorizontal"
        Me.optHorizontal.Size = New System.Drawing.Size(85, 15)
        Me.optHorizontal.TabIndex = 0
        Me.optHorizontal.TabStop = True
        Me.optHorizontal.Tag = "0"
        Me.optHorizontal.Text = "Horizontal"
        '
        'optVertical
        '
        Me.optVertical.BackColor = System.Drawing.Color.Transparent
        Me.optVertical.Location = New System.Drawing.Point(107, 15)
        Me.optVertical.Name = "optVertical"
        Me.optVertical.Size = New System.Drawing.Size(71, 15)
        Me.optVertical.TabIndex = 1
        Me.optVertical.Tag = "1"
        Me.optVertical.Text = "Vertical"
        '
        'btnMatrixColumns
        '
        Me.btnMatrixColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMatrixColumns.Location = New System.Drawing.Point(7, 6)
        Me.btnMatrixColumns.Name = "btnMatrixColumns"
        Me.btnMatrixColumns.Size = New System.Drawing.Size(96, 32)
        Me.btnMatrixColumns.TabIndex = 1
        Me.btnMatrixColumns.Text = "Edit &Columns..."
        Me.btnMatrixColumns.ToolTipText = "Edit report columns used in the matrix layout"
        '
        'optMatrix
        '
        Me.optMatrix.BackColor = System.Drawing.Color.Transparent
        Me.optMatrix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMatrix.Location = New System.Drawing.Point(91, 17)
        Me.optMatrix.Name = "optMatrix"
        Me.optMatrix.Size = New System.Drawing.Size(134, 15)
        Me.optMatrix.TabIndex = 4
        Me.optMatrix.Text = "Matrix (Pivot Table)"
        Me.optMatrix.ToolTipText = "Matrix (Pivot Table) Layout style"
        '
        'lblTemplate
        '
        Me.lblTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(8, 6)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(56, 16)
        Me.lblTemplate.TabIndex = 0
        Me.lblTemplate.Text = "Template:"
        '
        'pagCustom
        '
        Me.pagCustom.Controls.Add(Me.chkCustomRDLUpdateDataSetsAndDataSources)
        Me.pagCustom.Controls.Add(Me.Label1)
        Me.pagCustom.Controls.Add(Me.ReportBuilderLink)
        Me.pagCustom.Controls.Add(Me.btnImportLayout)
        Me.pagCustom.Controls.Add(Me.btnExportLayout)
        Me.pagCustom.Location = New System.Drawing.Point(0, 10)
        Me.pagCustom.Name = "pagCustom"
        Me.pagCustom.Padding = New System.Windows.Forms.Padding(3)
        Me.pagCustom.Size = New System.Drawing.Size(792, 121)
        Me.pagCustom.TabStop = True
        Me.pagCustom.Text = "Custom Options"
        '
        'chkCustomRDLUpdateDataSetsAndDataSources
        '
        Me.chkCustomRDLUpdateDataSetsAndDataSources.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomRDLUpdateDataSetsAndDataSources.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustomRDLUpdateDataSetsAndDataSources.Location = New System.Drawing.Point(216, 17)
        Me.chkCustomRDLUpdateDataSetsAndDataSources.Name = "chkCustomRDLUpdateDataSetsAndDataSources"
        Me.chkCustomRDLUpdateDataSetsAndDataSources.Size = New System.Drawing.Size(270, 21)
        Me.chkCustomRDLUpdateDataSetsAndDataSources.TabIndex = 4
        Me.chkCustomRDLUpdateDataSetsAndDataSources.Text = "Automatically Update Data Sets and Data Sources"
        Me.chkCustomRDLUpdateDataSetsAndDataSources.ToolTipText = "Automatically Update the Data Sets and Data Sources section of the RDL file - If " &
    "unsure then leave this ticked"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(13, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(773, 42)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'ReportBuilderLink
        '
        Me.ReportBuilderLink.AutoSize = True
        Me.ReportBuilderLink.Location = New System.Drawing.Point(13, 88)
        Me.ReportBuilderLink.Name = "ReportBuilderLink"
        Me.ReportBuilderLink.Size = New System.Drawing.Size(229, 13)
        Me.ReportBuilderLink.TabIndex = 2
        Me.ReportBuilderLink.TabStop = True
        Me.ReportBuilderLink.Text = "Microsoft® SQL Server® 2016 Report Builder "
        '
        'btnImportLayout
        '
        Me.btnImportLayout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportLayout.Location = New System.Drawing.Point(12, 8)
        Me.btnImportLayout.Name = "btnImportLayout"
        Me.btnImportLayout.Size = New System.Drawing.Size(96, 32)
        Me.btnImportLayout.TabIndex = 0
        Me.btnImportLayout.Text = "&Import..."
        Me.btnImportLayout.ToolTipText = "Import layout from a RDL file."
        '
        'btnExportLayout
        '
        Me.btnExportLayout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportLayout.Location = New System.Drawing.Point(114, 8)
        Me.btnExportLayout.Name = "btnExportLayout"
        Me.btnExportLayout.Size = New System.Drawing.Size(96, 32)
        Me.btnExportLayout.TabIndex = 1
        Me.btnExportLayout.Text = "&Export..."
        Me.btnExportLayout.ToolTipText = "Edit RDL layout in an the application registered to edit RDL files."
        '
        'optCustom
        '
        Me.optCustom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCustom.Location = New System.Drawing.Point(103, 16)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(224, 15)
        Me.optCustom.TabIndex = 1
        Me.optCustom.Text = "Custom (Use External Report Builder)"
        Me.optCustom.ToolTipText = "Apply a custom layout"
        '
        'optAutomatic
        '
        Me.optAutomatic.Checked = True
        Me.optAutomatic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAutomatic.Location = New System.Drawing.Point(22, 16)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.Size = New System.Drawing.Size(75, 15)
        Me.optAutomatic.TabIndex = 0
        Me.optAutomatic.TabStop = True
        Me.optAutomatic.Text = "Automatic"
        Me.optAutomatic.ToolTipText = "Use one of the predefined layout templates (below)"
        '
        'PaperReportViewer
        '
        Me.PaperReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaperReportViewer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PaperReportViewer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaperReportViewer.LocalReport.EnableExternalImages = True
        Me.PaperReportViewer.LocalReport.EnableHyperlinks = True
        Me.PaperReportViewer.Location = New System.Drawing.Point(3, 183)
        Me.PaperReportViewer.Name = "PaperReportViewer"
        Me.PaperReportViewer.ServerReport.BearerToken = Nothing
        Me.PaperReportViewer.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.PaperReportViewer.ShowBackButton = False
        Me.PaperReportViewer.ShowCredentialPrompts = False
        Me.PaperReportViewer.ShowDocumentMapButton = False
        Me.PaperReportViewer.ShowExportButton = False
        Me.PaperReportViewer.ShowFindControls = False
        Me.PaperReportViewer.ShowPageNavigationControls = False
        Me.PaperReportViewer.ShowParameterPrompts = False
        Me.PaperReportViewer.ShowPrintButton = False
        Me.PaperReportViewer.ShowPromptAreaButton = False
        Me.PaperReportViewer.ShowRefreshButton = False
        Me.PaperReportViewer.ShowStopButton = False
        Me.PaperReportViewer.ShowToolBar = False
        Me.PaperReportViewer.Size = New System.Drawing.Size(804, 242)
        Me.PaperReportViewer.TabIndex = 1
        '
        'FENSALIXReportBuilderStep_PaperLayout
        '
        Me.Controls.Add(Me.pnlLayout)
        Me.Name = "FENSALIXReportBuilderStep_PaperLayout"
        Me.Size = New System.Drawing.Size(810, 428)
        Me.StepDescription = "Configure the layout of the Paper Report Format (Note that sample data is used in" &
    " the paper layout preview below)..."
        Me.StepName = "Paper Report Layout"
        CType(Me.SpaceUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IndentSizeUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLayout.ResumeLayout(False)
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.tabLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayout.ResumeLayout(False)
        Me.pagAuto.ResumeLayout(False)
        CType(Me.grpDataRegion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataRegion.ResumeLayout(False)
        CType(Me.tabAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAuto.ResumeLayout(False)
        Me.pagTabular.ResumeLayout(False)
        CType(Me.grpHeadingOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHeadingOptions.ResumeLayout(False)
        Me.pagMatrix.ResumeLayout(False)
        CType(Me.grpStatOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatOrientation.ResumeLayout(False)
        Me.pagCustom.ResumeLayout(False)
        Me.pagCustom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optAutomatic As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCustom As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents chkRepeatHeadingLabels As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents cboTemplate As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents btnImportLayout As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnExportLayout As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents lblIndentSize As System.Windows.Forms.Label
    Friend WithEvents IndentSizeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkShowLines As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents grpHeadingOptions As Janus.Windows.EditControls.UIGroupBox
    Private WithEvents PaperReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents SpaceUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHeadingSpace As System.Windows.Forms.Label
    Friend WithEvents pnlLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnMatrixColumns As Janus.Windows.EditControls.UIButton
    Friend WithEvents tabLayout As TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagAuto As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagCustom As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optMatrix As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTabular As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents tabAuto As TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagTabular As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagMatrix As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optHorizontal As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optVertical As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpStatOrientation As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpDataRegion As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkHideStatLabel As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnTitleFormat As Janus.Windows.EditControls.UIButton
    Friend WithEvents TimerPreviewReportDelay As System.Windows.Forms.Timer
    Friend WithEvents ReportBuilderLink As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents chkUseDrillDownByDefault As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnPaperNotes As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkCustomRDLUpdateDataSetsAndDataSources As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnSubReports As Janus.Windows.EditControls.UIButton
End Class
