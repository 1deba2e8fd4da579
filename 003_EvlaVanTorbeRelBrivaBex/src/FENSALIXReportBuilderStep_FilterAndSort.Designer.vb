<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_FilterAndSort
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
        Me.SplitContainerFilterAndSort = New System.Windows.Forms.SplitContainer
        Me.grpReport = New Janus.Windows.EditControls.UIGroupBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnReportViewBuilder = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnBrowseReportData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.pnlReportFilter = New System.Windows.Forms.Panel
        Me.txtReportFilter = New Janus.Windows.GridEX.EditControls.EditBox
        Me.lblReportFilter = New System.Windows.Forms.Label
        Me.pnlSortOrder = New System.Windows.Forms.Panel
        Me.txtReportSortOrder = New Janus.Windows.GridEX.EditControls.EditBox
        Me.lblReportSortOrder = New System.Windows.Forms.Label
        Me.pnlConditionalFormat = New System.Windows.Forms.Panel
        Me.txtReportConditionalFormatting = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FensalixTooltipRowLimitChart = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.txtRowLimitChart = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.lblRowLimitChart = New System.Windows.Forms.Label
        Me.FensalixTooltipRowLimitPaper = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.txtRowLimitPaper = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.lblRowLimitPaper = New System.Windows.Forms.Label
        Me.grpDataSource = New Janus.Windows.EditControls.UIGroupBox
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.btnExcludeSentPeople = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnExcludeSentData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnBrowseDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnDataSourceViewBuilder = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.lblDataSourceFilter = New System.Windows.Forms.Label
        Me.txtDataSourceFilter = New Janus.Windows.GridEX.EditControls.EditBox
        CType(Me.SplitContainerFilterAndSort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerFilterAndSort.Panel1.SuspendLayout()
        Me.SplitContainerFilterAndSort.Panel2.SuspendLayout()
        Me.SplitContainerFilterAndSort.SuspendLayout()
        CType(Me.grpReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReport.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlReportFilter.SuspendLayout()
        Me.pnlSortOrder.SuspendLayout()
        Me.pnlConditionalFormat.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerFilterAndSort
        '
        Me.SplitContainerFilterAndSort.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainerFilterAndSort.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainerFilterAndSort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SplitContainerFilterAndSort.Location = New System.Drawing.Point(8, 9)
        Me.SplitContainerFilterAndSort.Name = "SplitContainerFilterAndSort"
        Me.SplitContainerFilterAndSort.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerFilterAndSort.Panel1
        '
        Me.SplitContainerFilterAndSort.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerFilterAndSort.Panel1.Controls.Add(Me.grpReport)
        '
        'SplitContainerFilterAndSort.Panel2
        '
        Me.SplitContainerFilterAndSort.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerFilterAndSort.Panel2.Controls.Add(Me.grpDataSource)
        Me.SplitContainerFilterAndSort.Size = New System.Drawing.Size(651, 406)
        Me.SplitContainerFilterAndSort.SplitterDistance = 304
        Me.SplitContainerFilterAndSort.TabIndex = 0
        Me.SplitContainerFilterAndSort.TabStop = False
        '
        'grpReport
        '
        Me.grpReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpReport.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.grpReport.Controls.Add(Me.Panel4)
        Me.grpReport.Controls.Add(Me.TableLayoutPanel1)
        Me.grpReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReport.Location = New System.Drawing.Point(0, -3)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(648, 305)
        Me.grpReport.TabIndex = 0
        Me.grpReport.Text = "Report Filter / Sort Order"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.btnReportViewBuilder)
        Me.Panel4.Controls.Add(Me.btnBrowseReportData)
        Me.Panel4.Location = New System.Drawing.Point(438, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(205, 34)
        Me.Panel4.TabIndex = 0
        '
        'btnReportViewBuilder
        '
        Me.btnReportViewBuilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReportViewBuilder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReportViewBuilder.Location = New System.Drawing.Point(106, 1)
        Me.btnReportViewBuilder.Name = "btnReportViewBuilder"
        Me.btnReportViewBuilder.Size = New System.Drawing.Size(96, 32)
        Me.btnReportViewBuilder.TabIndex = 1
        Me.btnReportViewBuilder.Text = "E&dit..."
        Me.btnReportViewBuilder.ToolTipText = "Edit View Settings for the Filter, Sort Order and Conditional Formatting directly" & _
            " on the Report."
        '
        'btnBrowseReportData
        '
        Me.btnBrowseReportData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseReportData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseReportData.Location = New System.Drawing.Point(4, 1)
        Me.btnBrowseReportData.Name = "btnBrowseReportData"
        Me.btnBrowseReportData.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseReportData.TabIndex = 0
        Me.btnBrowseReportData.Text = "B&rowse..."
        Me.btnBrowseReportData.ToolTipText = "Browse Report Data (and apply a filter and sort order)"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlReportFilter, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlSortOrder, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlConditionalFormat, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(7, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(634, 285)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'pnlReportFilter
        '
        Me.pnlReportFilter.Controls.Add(Me.txtReportFilter)
        Me.pnlReportFilter.Controls.Add(Me.lblReportFilter)
        Me.pnlReportFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReportFilter.Location = New System.Drawing.Point(3, 3)
        Me.pnlReportFilter.Name = "pnlReportFilter"
        Me.pnlReportFilter.Size = New System.Drawing.Size(628, 116)
        Me.pnlReportFilter.TabIndex = 0
        '
        'txtReportFilter
        '
        Me.txtReportFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportFilter.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtReportFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportFilter.Location = New System.Drawing.Point(0, 24)
        Me.txtReportFilter.Multiline = True
        Me.txtReportFilter.Name = "txtReportFilter"
        Me.txtReportFilter.ReadOnly = True
        Me.txtReportFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReportFilter.Size = New System.Drawing.Size(628, 90)
        Me.txtReportFilter.TabIndex = 0
        '
        'lblReportFilter
        '
        Me.lblReportFilter.AutoSize = True
        Me.lblReportFilter.BackColor = System.Drawing.Color.Transparent
        Me.lblReportFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportFilter.Location = New System.Drawing.Point(-1, 8)
        Me.lblReportFilter.Name = "lblReportFilter"
        Me.lblReportFilter.Size = New System.Drawing.Size(87, 13)
        Me.lblReportFilter.TabIndex = 0
        Me.lblReportFilter.Text = "Filter Description"
        '
        'pnlSortOrder
        '
        Me.pnlSortOrder.Controls.Add(Me.txtReportSortOrder)
        Me.pnlSortOrder.Controls.Add(Me.lblReportSortOrder)
        Me.pnlSortOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSortOrder.Location = New System.Drawing.Point(3, 125)
        Me.pnlSortOrder.Name = "pnlSortOrder"
        Me.pnlSortOrder.Size = New System.Drawing.Size(628, 55)
        Me.pnlSortOrder.TabIndex = 1
        '
        'txtReportSortOrder
        '
        Me.txtReportSortOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportSortOrder.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtReportSortOrder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportSortOrder.Location = New System.Drawing.Point(0, 15)
        Me.txtReportSortOrder.Multiline = True
        Me.txtReportSortOrder.Name = "txtReportSortOrder"
        Me.txtReportSortOrder.ReadOnly = True
        Me.txtReportSortOrder.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReportSortOrder.Size = New System.Drawing.Size(628, 38)
        Me.txtReportSortOrder.TabIndex = 0
        '
        'lblReportSortOrder
        '
        Me.lblReportSortOrder.AutoSize = True
        Me.lblReportSortOrder.BackColor = System.Drawing.Color.Transparent
        Me.lblReportSortOrder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportSortOrder.Location = New System.Drawing.Point(-1, 0)
        Me.lblReportSortOrder.Name = "lblReportSortOrder"
        Me.lblReportSortOrder.Size = New System.Drawing.Size(114, 13)
        Me.lblReportSortOrder.TabIndex = 0
        Me.lblReportSortOrder.Text = "Sort Order Description"
        '
        'pnlConditionalFormat
        '
        Me.pnlConditionalFormat.Controls.Add(Me.txtReportConditionalFormatting)
        Me.pnlConditionalFormat.Controls.Add(Me.Label1)
        Me.pnlConditionalFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlConditionalFormat.Location = New System.Drawing.Point(3, 186)
        Me.pnlConditionalFormat.Name = "pnlConditionalFormat"
        Me.pnlConditionalFormat.Size = New System.Drawing.Size(628, 55)
        Me.pnlConditionalFormat.TabIndex = 2
        '
        'txtReportConditionalFormatting
        '
        Me.txtReportConditionalFormatting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportConditionalFormatting.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtReportConditionalFormatting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportConditionalFormatting.Location = New System.Drawing.Point(0, 17)
        Me.txtReportConditionalFormatting.Multiline = True
        Me.txtReportConditionalFormatting.Name = "txtReportConditionalFormatting"
        Me.txtReportConditionalFormatting.ReadOnly = True
        Me.txtReportConditionalFormatting.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReportConditionalFormatting.Size = New System.Drawing.Size(628, 36)
        Me.txtReportConditionalFormatting.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-1, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Conditional Formatting Description"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FensalixTooltipRowLimitChart)
        Me.Panel1.Controls.Add(Me.txtRowLimitChart)
        Me.Panel1.Controls.Add(Me.lblRowLimitChart)
        Me.Panel1.Controls.Add(Me.FensalixTooltipRowLimitPaper)
        Me.Panel1.Controls.Add(Me.txtRowLimitPaper)
        Me.Panel1.Controls.Add(Me.lblRowLimitPaper)
        Me.Panel1.Location = New System.Drawing.Point(3, 247)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 35)
        Me.Panel1.TabIndex = 3
        '
        'FensalixTooltipRowLimitChart
        '
        Me.FensalixTooltipRowLimitChart.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipRowLimitChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipRowLimitChart.HelpTopicURL = "6f43e926-872a-4718-8c92-91da3e66ab60.htm#MaxRowLimitForReport"
        Me.FensalixTooltipRowLimitChart.Location = New System.Drawing.Point(389, 10)
        Me.FensalixTooltipRowLimitChart.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitChart.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitChart.Name = "FensalixTooltipRowLimitChart"
        Me.FensalixTooltipRowLimitChart.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitChart.TabIndex = 19
        Me.FensalixTooltipRowLimitChart.Tooltip = "Tooltip set in code"
        '
        'txtRowLimitChart
        '
        Me.txtRowLimitChart.Location = New System.Drawing.Point(309, 8)
        Me.txtRowLimitChart.Maximum = 1000000
        Me.txtRowLimitChart.Minimum = 1
        Me.txtRowLimitChart.Name = "txtRowLimitChart"
        Me.txtRowLimitChart.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtRowLimitChart.Size = New System.Drawing.Size(77, 21)
        Me.txtRowLimitChart.TabIndex = 18
        Me.txtRowLimitChart.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtRowLimitChart.Value = 1
        '
        'lblRowLimitChart
        '
        Me.lblRowLimitChart.AutoSize = True
        Me.lblRowLimitChart.Location = New System.Drawing.Point(208, 10)
        Me.lblRowLimitChart.Name = "lblRowLimitChart"
        Me.lblRowLimitChart.Size = New System.Drawing.Size(94, 13)
        Me.lblRowLimitChart.TabIndex = 17
        Me.lblRowLimitChart.Text = "Row Limit (Chart):"
        '
        'FensalixTooltipRowLimitPaper
        '
        Me.FensalixTooltipRowLimitPaper.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipRowLimitPaper.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipRowLimitPaper.HelpTopicURL = "6f43e926-872a-4718-8c92-91da3e66ab60.htm#MaxRowLimitForReport"
        Me.FensalixTooltipRowLimitPaper.Location = New System.Drawing.Point(184, 10)
        Me.FensalixTooltipRowLimitPaper.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitPaper.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitPaper.Name = "FensalixTooltipRowLimitPaper"
        Me.FensalixTooltipRowLimitPaper.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipRowLimitPaper.TabIndex = 16
        Me.FensalixTooltipRowLimitPaper.Tooltip = "Tooltip set in code"
        '
        'txtRowLimitPaper
        '
        Me.txtRowLimitPaper.Location = New System.Drawing.Point(104, 8)
        Me.txtRowLimitPaper.Maximum = 1000000
        Me.txtRowLimitPaper.Minimum = 1
        Me.txtRowLimitPaper.Name = "txtRowLimitPaper"
        Me.txtRowLimitPaper.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtRowLimitPaper.Size = New System.Drawing.Size(77, 21)
        Me.txtRowLimitPaper.TabIndex = 5
        Me.txtRowLimitPaper.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtRowLimitPaper.Value = 1
        '
        'lblRowLimitPaper
        '
        Me.lblRowLimitPaper.AutoSize = True
        Me.lblRowLimitPaper.Location = New System.Drawing.Point(3, 10)
        Me.lblRowLimitPaper.Name = "lblRowLimitPaper"
        Me.lblRowLimitPaper.Size = New System.Drawing.Size(95, 13)
        Me.lblRowLimitPaper.TabIndex = 4
        Me.lblRowLimitPaper.Text = "Row Limit (Paper):"
        '
        'grpDataSource
        '
        Me.grpDataSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataSource.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.grpDataSource.Controls.Add(Me.FensalixTooltip1)
        Me.grpDataSource.Controls.Add(Me.btnExcludeSentPeople)
        Me.grpDataSource.Controls.Add(Me.btnExcludeSentData)
        Me.grpDataSource.Controls.Add(Me.btnBrowseDataSource)
        Me.grpDataSource.Controls.Add(Me.btnDataSourceViewBuilder)
        Me.grpDataSource.Controls.Add(Me.lblDataSourceFilter)
        Me.grpDataSource.Controls.Add(Me.txtDataSourceFilter)
        Me.grpDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDataSource.Location = New System.Drawing.Point(0, 0)
        Me.grpDataSource.Name = "grpDataSource"
        Me.grpDataSource.Size = New System.Drawing.Size(648, 98)
        Me.grpDataSource.TabIndex = 0
        Me.grpDataSource.Text = "Data Source Filter (Advanced)      "
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(160, 0)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 17
        Me.FensalixTooltip1.Tooltip = "Use this to filter on columns that are not available in the Report Filter"
        '
        'btnExcludeSentPeople
        '
        Me.btnExcludeSentPeople.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcludeSentPeople.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcludeSentPeople.Location = New System.Drawing.Point(312, 9)
        Me.btnExcludeSentPeople.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnExcludeSentPeople.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnExcludeSentPeople.Name = "btnExcludeSentPeople"
        Me.btnExcludeSentPeople.Size = New System.Drawing.Size(124, 32)
        Me.btnExcludeSentPeople.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnExcludeSentPeople.TabIndex = 1
        Me.btnExcludeSentPeople.Text = "Exclude Sent People"
        Me.btnExcludeSentPeople.ToolTipText = "Add a filter to Exclude all rows of data for each person who has already been sen" & _
            "t this message"
        '
        'btnExcludeSentData
        '
        Me.btnExcludeSentData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcludeSentData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcludeSentData.Location = New System.Drawing.Point(182, 9)
        Me.btnExcludeSentData.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnExcludeSentData.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnExcludeSentData.Name = "btnExcludeSentData"
        Me.btnExcludeSentData.Size = New System.Drawing.Size(124, 32)
        Me.btnExcludeSentData.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnExcludeSentData.TabIndex = 0
        Me.btnExcludeSentData.Text = "Exclude Sent Data"
        Me.btnExcludeSentData.ToolTipText = "Add a filter to Exclude individual rows of data that have already been used to ge" & _
            "nerate this message"
        '
        'btnBrowseDataSource
        '
        Me.btnBrowseDataSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseDataSource.Location = New System.Drawing.Point(442, 9)
        Me.btnBrowseDataSource.Name = "btnBrowseDataSource"
        Me.btnBrowseDataSource.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseDataSource.TabIndex = 2
        Me.btnBrowseDataSource.Text = "Bro&wse..."
        Me.btnBrowseDataSource.ToolTipText = "Browse the data source data (and apply a filter) on the data source the report i" & _
            "s based on."
        '
        'btnDataSourceViewBuilder
        '
        Me.btnDataSourceViewBuilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDataSourceViewBuilder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataSourceViewBuilder.Location = New System.Drawing.Point(544, 9)
        Me.btnDataSourceViewBuilder.Name = "btnDataSourceViewBuilder"
        Me.btnDataSourceViewBuilder.Size = New System.Drawing.Size(96, 32)
        Me.btnDataSourceViewBuilder.TabIndex = 3
        Me.btnDataSourceViewBuilder.Text = "&Edit..."
        Me.btnDataSourceViewBuilder.ToolTipText = "Edit View Settings (Filter) for the data source the report is based on."
        '
        'lblDataSourceFilter
        '
        Me.lblDataSourceFilter.AutoSize = True
        Me.lblDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.lblDataSourceFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceFilter.Location = New System.Drawing.Point(9, 27)
        Me.lblDataSourceFilter.Name = "lblDataSourceFilter"
        Me.lblDataSourceFilter.Size = New System.Drawing.Size(87, 13)
        Me.lblDataSourceFilter.TabIndex = 5
        Me.lblDataSourceFilter.Text = "Filter Description"
        '
        'txtDataSourceFilter
        '
        Me.txtDataSourceFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceFilter.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDataSourceFilter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSourceFilter.Location = New System.Drawing.Point(10, 42)
        Me.txtDataSourceFilter.Multiline = True
        Me.txtDataSourceFilter.Name = "txtDataSourceFilter"
        Me.txtDataSourceFilter.ReadOnly = True
        Me.txtDataSourceFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDataSourceFilter.Size = New System.Drawing.Size(628, 49)
        Me.txtDataSourceFilter.TabIndex = 4
        '
        'FENSALIXReportBuilderStep_FilterAndSort
        '
        Me.Controls.Add(Me.SplitContainerFilterAndSort)
        Me.Name = "FENSALIXReportBuilderStep_FilterAndSort"
        Me.Size = New System.Drawing.Size(659, 418)
        Me.StepDescription = "Apply a Filter, Sort Order and Conditional Formatting to the data source and/or t" & _
            "he report data"
        Me.StepName = "Filter, Sort and Format Conditions"
        Me.SplitContainerFilterAndSort.Panel1.ResumeLayout(False)
        Me.SplitContainerFilterAndSort.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerFilterAndSort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerFilterAndSort.ResumeLayout(False)
        CType(Me.grpReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReport.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlReportFilter.ResumeLayout(False)
        Me.pnlReportFilter.PerformLayout()
        Me.pnlSortOrder.ResumeLayout(False)
        Me.pnlSortOrder.PerformLayout()
        Me.pnlConditionalFormat.ResumeLayout(False)
        Me.pnlConditionalFormat.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSource.ResumeLayout(False)
        Me.grpDataSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents SplitContainerFilterAndSort As System.Windows.Forms.SplitContainer
    Protected WithEvents grpDataSource As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents grpReport As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents btnDataSourceViewBuilder As FENSALIXButton
    Protected WithEvents btnBrowseDataSource As FENSALIXButton
    Protected WithEvents btnReportViewBuilder As FENSALIXButton
    Protected WithEvents btnBrowseReportData As FENSALIXButton
    Protected WithEvents txtDataSourceFilter As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents txtReportSortOrder As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents txtReportFilter As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents lblDataSourceFilter As System.Windows.Forms.Label
    Protected WithEvents lblReportSortOrder As System.Windows.Forms.Label
    Protected WithEvents lblReportFilter As System.Windows.Forms.Label
    Protected WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Protected WithEvents pnlReportFilter As System.Windows.Forms.Panel
    Protected WithEvents Panel4 As System.Windows.Forms.Panel
    Protected WithEvents pnlSortOrder As System.Windows.Forms.Panel
    Protected WithEvents pnlConditionalFormat As System.Windows.Forms.Panel
    Protected WithEvents txtReportConditionalFormatting As Janus.Windows.GridEX.EditControls.EditBox
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents btnExcludeSentPeople As FENSALIXButton
    Protected WithEvents btnExcludeSentData As FENSALIXButton
    Protected WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents lblRowLimitPaper As System.Windows.Forms.Label
    Protected WithEvents txtRowLimitPaper As FENSALIXIntegerUpDown
    Protected WithEvents FensalixTooltipRowLimitPaper As FENSALIXTooltip
    Protected WithEvents FensalixTooltip1 As FENSALIXTooltip
    Protected WithEvents FensalixTooltipRowLimitChart As FENSALIXTooltip
    Protected WithEvents txtRowLimitChart As FENSALIXIntegerUpDown
    Protected WithEvents lblRowLimitChart As System.Windows.Forms.Label

End Class
