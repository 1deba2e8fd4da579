<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(False)> _
Partial Class FENSALIXReportBuilderStep_PickColumns
	Inherits FENSALIXBaseReportBuilderWizardStep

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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PickColumns))
        Me.pnlPickColumns = New System.Windows.Forms.SplitContainer()
        Me.pnlPickColumnsInner = New System.Windows.Forms.SplitContainer()
        Me.pnlDataSourceColumns = New System.Windows.Forms.Panel()
        Me.grdDataSourceColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnListNew()
        Me.grpColumnsList = New Janus.Windows.EditControls.UIGroupBox()
        Me.optUnusedColumns = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAllColumns = New Janus.Windows.EditControls.UIRadioButton()
        Me.chkChangeColumns = New Janus.Windows.EditControls.UICheckBox()
        Me.lblDataSourceColumns = New System.Windows.Forms.Label()
        Me.pnlColumns = New System.Windows.Forms.SplitContainer()
        Me.pnlHeadings = New System.Windows.Forms.Panel()
        Me.cboStartNewPage = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.lblNewPage = New System.Windows.Forms.Label()
        Me.tabHeadings = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagHeadings = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdHeadings = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.HeadingColumnUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.HeadingColumnAllocateUnallocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkAggregatedData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.ColumnAllocateUnallocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.ColumnUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.tabColumnType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagReportColumns = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnAddStat = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdReportColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagStatColumns = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnAddPercentage = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdStatColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlTotals = New System.Windows.Forms.Panel()
        Me.lblDefaultFrozenColumns = New System.Windows.Forms.Label()
        Me.DefaultFrozenColumnsUpDown = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.DatabaseInfoTooltip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.HeadingTotalsUpDown = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.chkShowSubTotals = New Janus.Windows.EditControls.UICheckBox()
        Me.chkShowGrandTotals = New Janus.Windows.EditControls.UICheckBox()
        Me.fensalixReportBuilderColumnPreview1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXReportBuilderColumnPreview()
        CType(Me.pnlPickColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPickColumns.Panel1.SuspendLayout()
        Me.pnlPickColumns.Panel2.SuspendLayout()
        Me.pnlPickColumns.SuspendLayout()
        CType(Me.pnlPickColumnsInner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPickColumnsInner.Panel1.SuspendLayout()
        Me.pnlPickColumnsInner.Panel2.SuspendLayout()
        Me.pnlPickColumnsInner.SuspendLayout()
        Me.pnlDataSourceColumns.SuspendLayout()
        CType(Me.grpColumnsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColumnsList.SuspendLayout()
        CType(Me.pnlColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColumns.Panel1.SuspendLayout()
        Me.pnlColumns.Panel2.SuspendLayout()
        Me.pnlColumns.SuspendLayout()
        Me.pnlHeadings.SuspendLayout()
        CType(Me.cboStartNewPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabHeadings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHeadings.SuspendLayout()
        Me.pagHeadings.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tabColumnType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColumnType.SuspendLayout()
        Me.pagReportColumns.SuspendLayout()
        Me.pagStatColumns.SuspendLayout()
        Me.pnlTotals.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPickColumns
        '
        Me.pnlPickColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPickColumns.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlPickColumns.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.pnlPickColumns.Location = New System.Drawing.Point(0, 0)
        Me.pnlPickColumns.Name = "pnlPickColumns"
        Me.pnlPickColumns.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlPickColumns.Panel1
        '
        Me.pnlPickColumns.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPickColumns.Panel1.Controls.Add(Me.pnlPickColumnsInner)
        '
        'pnlPickColumns.Panel2
        '
        Me.pnlPickColumns.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPickColumns.Panel2.Controls.Add(Me.fensalixReportBuilderColumnPreview1)
        Me.pnlPickColumns.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPickColumns.Size = New System.Drawing.Size(864, 540)
        Me.pnlPickColumns.SplitterDistance = 470
        Me.pnlPickColumns.TabIndex = 3
        '
        'pnlPickColumnsInner
        '
        Me.pnlPickColumnsInner.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlPickColumnsInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPickColumnsInner.Location = New System.Drawing.Point(0, 0)
        Me.pnlPickColumnsInner.Name = "pnlPickColumnsInner"
        '
        'pnlPickColumnsInner.Panel1
        '
        Me.pnlPickColumnsInner.Panel1.Controls.Add(Me.pnlDataSourceColumns)
        '
        'pnlPickColumnsInner.Panel2
        '
        Me.pnlPickColumnsInner.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPickColumnsInner.Panel2.Controls.Add(Me.pnlColumns)
        Me.pnlPickColumnsInner.Panel2.Controls.Add(Me.pnlTotals)
        Me.pnlPickColumnsInner.Size = New System.Drawing.Size(864, 470)
        Me.pnlPickColumnsInner.SplitterDistance = 350
        Me.pnlPickColumnsInner.TabIndex = 4
        '
        'pnlDataSourceColumns
        '
        Me.pnlDataSourceColumns.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDataSourceColumns.Controls.Add(Me.grdDataSourceColumns)
        Me.pnlDataSourceColumns.Controls.Add(Me.grpColumnsList)
        Me.pnlDataSourceColumns.Controls.Add(Me.chkChangeColumns)
        Me.pnlDataSourceColumns.Controls.Add(Me.lblDataSourceColumns)
        Me.pnlDataSourceColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDataSourceColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlDataSourceColumns.Location = New System.Drawing.Point(0, 0)
        Me.pnlDataSourceColumns.Name = "pnlDataSourceColumns"
        Me.pnlDataSourceColumns.Size = New System.Drawing.Size(350, 470)
        Me.pnlDataSourceColumns.TabIndex = 38
        '
        'grdDataSourceColumns
        '
        Me.grdDataSourceColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDataSourceColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdDataSourceColumns.Location = New System.Drawing.Point(6, 19)
        Me.grdDataSourceColumns.Name = "grdDataSourceColumns"
        Me.grdDataSourceColumns.Size = New System.Drawing.Size(338, 411)
        Me.grdDataSourceColumns.TabIndex = 4
        '
        'grpColumnsList
        '
        Me.grpColumnsList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpColumnsList.BackColor = System.Drawing.Color.Transparent
        Me.grpColumnsList.Controls.Add(Me.optUnusedColumns)
        Me.grpColumnsList.Controls.Add(Me.optAllColumns)
        Me.grpColumnsList.Location = New System.Drawing.Point(6, 432)
        Me.grpColumnsList.Name = "grpColumnsList"
        Me.grpColumnsList.Size = New System.Drawing.Size(160, 35)
        Me.grpColumnsList.TabIndex = 5
        Me.grpColumnsList.Text = "Show columns"
        '
        'optUnusedColumns
        '
        Me.optUnusedColumns.BackColor = System.Drawing.Color.Transparent
        Me.optUnusedColumns.Checked = True
        Me.optUnusedColumns.Location = New System.Drawing.Point(9, 14)
        Me.optUnusedColumns.Name = "optUnusedColumns"
        Me.optUnusedColumns.Size = New System.Drawing.Size(105, 18)
        Me.optUnusedColumns.TabIndex = 1
        Me.optUnusedColumns.TabStop = True
        Me.optUnusedColumns.Text = "Unused Columns"
        Me.optUnusedColumns.ToolTipText = "Only display columns which are not already included in the report"
        '
        'optAllColumns
        '
        Me.optAllColumns.BackColor = System.Drawing.Color.Transparent
        Me.optAllColumns.Location = New System.Drawing.Point(121, 14)
        Me.optAllColumns.Name = "optAllColumns"
        Me.optAllColumns.Size = New System.Drawing.Size(36, 18)
        Me.optAllColumns.TabIndex = 0
        Me.optAllColumns.Text = "All"
        Me.optAllColumns.ToolTipText = "Display all columns, including ones which are already included in the report"
        '
        'chkChangeColumns
        '
        Me.chkChangeColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChangeColumns.Location = New System.Drawing.Point(173, 442)
        Me.chkChangeColumns.Name = "chkChangeColumns"
        Me.chkChangeColumns.Size = New System.Drawing.Size(172, 26)
        Me.chkChangeColumns.TabIndex = 1
        Me.chkChangeColumns.Text = "Allow changing columns"
        Me.chkChangeColumns.ToolTipText = "Allows the columns to be added and removed by the user when viewing the report"
        '
        'lblDataSourceColumns
        '
        Me.lblDataSourceColumns.AutoSize = True
        Me.lblDataSourceColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceColumns.Location = New System.Drawing.Point(3, 3)
        Me.lblDataSourceColumns.Name = "lblDataSourceColumns"
        Me.lblDataSourceColumns.Size = New System.Drawing.Size(109, 13)
        Me.lblDataSourceColumns.TabIndex = 3
        Me.lblDataSourceColumns.Text = "Data Source Columns"
        '
        'pnlColumns
        '
        Me.pnlColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlColumns.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlColumns.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.pnlColumns.Location = New System.Drawing.Point(0, 0)
        Me.pnlColumns.Name = "pnlColumns"
        Me.pnlColumns.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlColumns.Panel1
        '
        Me.pnlColumns.Panel1.Controls.Add(Me.pnlHeadings)
        '
        'pnlColumns.Panel2
        '
        Me.pnlColumns.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.pnlColumns.Panel2.Controls.Add(Me.Panel1)
        Me.pnlColumns.Size = New System.Drawing.Size(510, 442)
        Me.pnlColumns.SplitterDistance = 111
        Me.pnlColumns.TabIndex = 64
        '
        'pnlHeadings
        '
        Me.pnlHeadings.BackColor = System.Drawing.SystemColors.Control
        Me.pnlHeadings.Controls.Add(Me.cboStartNewPage)
        Me.pnlHeadings.Controls.Add(Me.lblNewPage)
        Me.pnlHeadings.Controls.Add(Me.tabHeadings)
        Me.pnlHeadings.Controls.Add(Me.HeadingColumnUpDown)
        Me.pnlHeadings.Controls.Add(Me.HeadingColumnAllocateUnallocate)
        Me.pnlHeadings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHeadings.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeadings.Name = "pnlHeadings"
        Me.pnlHeadings.Size = New System.Drawing.Size(510, 111)
        Me.pnlHeadings.TabIndex = 42
        '
        'cboStartNewPage
        '
        Me.cboStartNewPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartNewPage.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        GridEXLayout1.LayoutString = resources.GetString("cboStartNewPage_DesignTimeLayout.LayoutString")
        Me.cboStartNewPage.DesignTimeLayout = GridEXLayout1
        Me.cboStartNewPage.DisplayMember = "Caption"
        Me.cboStartNewPage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStartNewPage.Location = New System.Drawing.Point(340, 2)
        Me.cboStartNewPage.Name = "cboStartNewPage"
        Me.cboStartNewPage.SelectedIndex = -1
        Me.cboStartNewPage.SelectedItem = Nothing
        Me.cboStartNewPage.Size = New System.Drawing.Size(129, 21)
        Me.cboStartNewPage.TabIndex = 63
        Me.cboStartNewPage.ValueMember = "ReportFormatID"
        '
        'lblNewPage
        '
        Me.lblNewPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewPage.AutoSize = True
        Me.lblNewPage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPage.Location = New System.Drawing.Point(279, 6)
        Me.lblNewPage.Name = "lblNewPage"
        Me.lblNewPage.Size = New System.Drawing.Size(59, 13)
        Me.lblNewPage.TabIndex = 60
        Me.lblNewPage.Text = "New Page:"
        Me.lblNewPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabHeadings
        '
        Me.tabHeadings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabHeadings.BackColor = System.Drawing.Color.Transparent
        Me.tabHeadings.Location = New System.Drawing.Point(36, 5)
        Me.tabHeadings.Name = "tabHeadings"
        Me.tabHeadings.Size = New System.Drawing.Size(439, 103)
        Me.tabHeadings.TabIndex = 64
        Me.tabHeadings.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagHeadings})
        Me.tabHeadings.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagHeadings
        '
        Me.pagHeadings.Controls.Add(Me.grdHeadings)
        Me.pagHeadings.Location = New System.Drawing.Point(1, 21)
        Me.pagHeadings.Margin = New System.Windows.Forms.Padding(1)
        Me.pagHeadings.Name = "pagHeadings"
        Me.pagHeadings.Padding = New System.Windows.Forms.Padding(1)
        Me.pagHeadings.Size = New System.Drawing.Size(437, 81)
        Me.pagHeadings.TabStop = True
        Me.pagHeadings.Text = "Headings"
        '
        'grdHeadings
        '
        Me.grdHeadings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHeadings.BackColor = System.Drawing.Color.Transparent
        Me.grdHeadings.DeleteCommand.IsEnabled = False
        Me.grdHeadings.DeleteCommand.IsVisible = False
        Me.grdHeadings.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdHeadings.ExportToExcelCommand.IsVisible = False
        Me.grdHeadings.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHeadings.Location = New System.Drawing.Point(4, 4)
        Me.grdHeadings.Name = "grdHeadings"
        Me.grdHeadings.NewRecordCommand.IsEnabled = False
        Me.grdHeadings.NewRecordCommand.IsVisible = False
        Me.grdHeadings.ShowButtonsPanel = False
        Me.grdHeadings.Size = New System.Drawing.Size(428, 73)
        Me.grdHeadings.SizeColumnstoFitGrid = True
        Me.grdHeadings.TabIndex = 61
        Me.grdHeadings.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdHeadings.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdHeadings.ViewSettingsCommand.AllowFiltering = False
        Me.grdHeadings.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdHeadings.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdHeadings.ViewSettingsCommand.AllowSorting = False
        Me.grdHeadings.ViewSettingsCommand.IsEnabled = False
        Me.grdHeadings.ViewSettingsCommand.IsVisible = False
        '
        'HeadingColumnUpDown
        '
        Me.HeadingColumnUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeadingColumnUpDown.BackColor = System.Drawing.Color.Transparent
        Me.HeadingColumnUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingColumnUpDown.Location = New System.Drawing.Point(480, 28)
        Me.HeadingColumnUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.HeadingColumnUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.HeadingColumnUpDown.Name = "HeadingColumnUpDown"
        Me.HeadingColumnUpDown.Size = New System.Drawing.Size(26, 52)
        Me.HeadingColumnUpDown.TabIndex = 59
        '
        'HeadingColumnAllocateUnallocate
        '
        Me.HeadingColumnAllocateUnallocate.BackColor = System.Drawing.Color.Transparent
        Me.HeadingColumnAllocateUnallocate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingColumnAllocateUnallocate.Location = New System.Drawing.Point(4, 28)
        Me.HeadingColumnAllocateUnallocate.MaximumSize = New System.Drawing.Size(26, 52)
        Me.HeadingColumnAllocateUnallocate.MinimumSize = New System.Drawing.Size(26, 52)
        Me.HeadingColumnAllocateUnallocate.Name = "HeadingColumnAllocateUnallocate"
        Me.HeadingColumnAllocateUnallocate.Size = New System.Drawing.Size(26, 52)
        Me.HeadingColumnAllocateUnallocate.TabIndex = 58
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkAggregatedData)
        Me.Panel1.Controls.Add(Me.ColumnAllocateUnallocate)
        Me.Panel1.Controls.Add(Me.ColumnUpDown)
        Me.Panel1.Controls.Add(Me.tabColumnType)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 327)
        Me.Panel1.TabIndex = 45
        '
        'chkAggregatedData
        '
        Me.chkAggregatedData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAggregatedData.AutoSize = True
        Me.chkAggregatedData.Location = New System.Drawing.Point(347, 5)
        Me.chkAggregatedData.Name = "chkAggregatedData"
        Me.chkAggregatedData.Size = New System.Drawing.Size(125, 18)
        Me.chkAggregatedData.TabIndex = 43
        Me.chkAggregatedData.Text = "Use Aggregated Data"
        '
        'ColumnAllocateUnallocate
        '
        Me.ColumnAllocateUnallocate.BackColor = System.Drawing.Color.Transparent
        Me.ColumnAllocateUnallocate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnAllocateUnallocate.Location = New System.Drawing.Point(4, 29)
        Me.ColumnAllocateUnallocate.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.Name = "ColumnAllocateUnallocate"
        Me.ColumnAllocateUnallocate.Size = New System.Drawing.Size(26, 52)
        Me.ColumnAllocateUnallocate.TabIndex = 38
        '
        'ColumnUpDown
        '
        Me.ColumnUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ColumnUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnUpDown.Location = New System.Drawing.Point(480, 29)
        Me.ColumnUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.Name = "ColumnUpDown"
        Me.ColumnUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.TabIndex = 38
        '
        'tabColumnType
        '
        Me.tabColumnType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabColumnType.BackColor = System.Drawing.Color.Transparent
        Me.tabColumnType.Location = New System.Drawing.Point(36, 4)
        Me.tabColumnType.Name = "tabColumnType"
        Me.tabColumnType.Size = New System.Drawing.Size(439, 322)
        Me.tabColumnType.TabIndex = 41
        Me.tabColumnType.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagReportColumns, Me.pagStatColumns})
        Me.tabColumnType.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagReportColumns
        '
        Me.pagReportColumns.Controls.Add(Me.btnAddStat)
        Me.pagReportColumns.Controls.Add(Me.grdReportColumns)
        Me.pagReportColumns.Location = New System.Drawing.Point(1, 21)
        Me.pagReportColumns.Name = "pagReportColumns"
        Me.pagReportColumns.Padding = New System.Windows.Forms.Padding(1)
        Me.pagReportColumns.Size = New System.Drawing.Size(437, 300)
        Me.pagReportColumns.TabStop = True
        Me.pagReportColumns.Text = "Report Columns"
        '
        'btnAddStat
        '
        Me.btnAddStat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddStat.Location = New System.Drawing.Point(107, 261)
        Me.btnAddStat.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnAddStat.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnAddStat.Name = "btnAddStat"
        Me.btnAddStat.Size = New System.Drawing.Size(124, 32)
        Me.btnAddStat.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnAddStat.TabIndex = 1
        Me.btnAddStat.Text = ""
        '
        'grdReportColumns
        '
        Me.grdReportColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReportColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdReportColumns.DeleteCommand.IsEnabled = False
        Me.grdReportColumns.DeleteCommand.IsVisible = False
        Me.grdReportColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdReportColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdReportColumns.ExportToExcelCommand.IsEnabled = False
        Me.grdReportColumns.ExportToExcelCommand.IsVisible = False
        Me.grdReportColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReportColumns.HeaderLines = 2
        Me.grdReportColumns.Location = New System.Drawing.Point(4, 4)
        Me.grdReportColumns.Name = "grdReportColumns"
        Me.grdReportColumns.Size = New System.Drawing.Size(428, 292)
        Me.grdReportColumns.SizeColumnstoFitGrid = True
        Me.grdReportColumns.TabIndex = 0
        Me.grdReportColumns.ViewDetailsCommand.DataEntryFormName = "FENSALIXReportBuilder_ColumnProperties"
        Me.grdReportColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdReportColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdReportColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdReportColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdReportColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdReportColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdReportColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdReportColumns.ViewSettingsCommand.IsVisible = False
        '
        'pagStatColumns
        '
        Me.pagStatColumns.Controls.Add(Me.btnAddPercentage)
        Me.pagStatColumns.Controls.Add(Me.grdStatColumns)
        Me.pagStatColumns.Location = New System.Drawing.Point(1, 21)
        Me.pagStatColumns.Name = "pagStatColumns"
        Me.pagStatColumns.Padding = New System.Windows.Forms.Padding(1)
        Me.pagStatColumns.Size = New System.Drawing.Size(437, 300)
        Me.pagStatColumns.TabStop = True
        Me.pagStatColumns.Text = "Statistical"
        '
        'btnAddPercentage
        '
        Me.btnAddPercentage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddPercentage.Location = New System.Drawing.Point(107, 261)
        Me.btnAddPercentage.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnAddPercentage.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnAddPercentage.Name = "btnAddPercentage"
        Me.btnAddPercentage.Size = New System.Drawing.Size(124, 32)
        Me.btnAddPercentage.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnAddPercentage.TabIndex = 2
        Me.btnAddPercentage.Text = ""
        '
        'grdStatColumns
        '
        Me.grdStatColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdStatColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdStatColumns.DeleteCommand.IsEnabled = False
        Me.grdStatColumns.DeleteCommand.IsVisible = False
        Me.grdStatColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdStatColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdStatColumns.ExportToExcelCommand.IsEnabled = False
        Me.grdStatColumns.ExportToExcelCommand.IsVisible = False
        Me.grdStatColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdStatColumns.HeaderLines = 2
        Me.grdStatColumns.Location = New System.Drawing.Point(4, 4)
        Me.grdStatColumns.Name = "grdStatColumns"
        Me.grdStatColumns.Size = New System.Drawing.Size(429, 292)
        Me.grdStatColumns.SizeColumnstoFitGrid = True
        Me.grdStatColumns.TabIndex = 1
        Me.grdStatColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdStatColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdStatColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdStatColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdStatColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdStatColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdStatColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdStatColumns.ViewSettingsCommand.IsVisible = False
        '
        'pnlTotals
        '
        Me.pnlTotals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTotals.Controls.Add(Me.lblDefaultFrozenColumns)
        Me.pnlTotals.Controls.Add(Me.DefaultFrozenColumnsUpDown)
        Me.pnlTotals.Controls.Add(Me.DatabaseInfoTooltip)
        Me.pnlTotals.Controls.Add(Me.HeadingTotalsUpDown)
        Me.pnlTotals.Controls.Add(Me.chkShowSubTotals)
        Me.pnlTotals.Controls.Add(Me.chkShowGrandTotals)
        Me.pnlTotals.Location = New System.Drawing.Point(1, 441)
        Me.pnlTotals.Name = "pnlTotals"
        Me.pnlTotals.Size = New System.Drawing.Size(509, 27)
        Me.pnlTotals.TabIndex = 44
        '
        'lblDefaultFrozenColumns
        '
        Me.lblDefaultFrozenColumns.AutoSize = True
        Me.lblDefaultFrozenColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultFrozenColumns.Location = New System.Drawing.Point(320, 8)
        Me.lblDefaultFrozenColumns.Name = "lblDefaultFrozenColumns"
        Me.lblDefaultFrozenColumns.Size = New System.Drawing.Size(121, 13)
        Me.lblDefaultFrozenColumns.TabIndex = 6
        Me.lblDefaultFrozenColumns.Text = "Default Frozen Columns"
        '
        'DefaultFrozenColumnsUpDown
        '
        Me.DefaultFrozenColumnsUpDown.Location = New System.Drawing.Point(445, 4)
        Me.DefaultFrozenColumnsUpDown.Name = "DefaultFrozenColumnsUpDown"
        Me.DefaultFrozenColumnsUpDown.Size = New System.Drawing.Size(51, 21)
        Me.DefaultFrozenColumnsUpDown.TabIndex = 71
        '
        'DatabaseInfoTooltip
        '
        Me.DatabaseInfoTooltip.BackColor = System.Drawing.Color.Transparent
        Me.DatabaseInfoTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.DatabaseInfoTooltip.Location = New System.Drawing.Point(294, 5)
        Me.DatabaseInfoTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.DatabaseInfoTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.DatabaseInfoTooltip.Name = "DatabaseInfoTooltip"
        Me.DatabaseInfoTooltip.Size = New System.Drawing.Size(18, 18)
        Me.DatabaseInfoTooltip.TabIndex = 69
        Me.DatabaseInfoTooltip.Tooltip = "This will show sub totals on all headings up to and including this specified head" & _
            "ing level"
        '
        'HeadingTotalsUpDown
        '
        Me.HeadingTotalsUpDown.Location = New System.Drawing.Point(239, 4)
        Me.HeadingTotalsUpDown.Name = "HeadingTotalsUpDown"
        Me.HeadingTotalsUpDown.Size = New System.Drawing.Size(51, 21)
        Me.HeadingTotalsUpDown.TabIndex = 67
        '
        'chkShowSubTotals
        '
        Me.chkShowSubTotals.AutoSize = True
        Me.chkShowSubTotals.Location = New System.Drawing.Point(120, 5)
        Me.chkShowSubTotals.Name = "chkShowSubTotals"
        Me.chkShowSubTotals.Size = New System.Drawing.Size(113, 18)
        Me.chkShowSubTotals.TabIndex = 66
        Me.chkShowSubTotals.Text = "Heading Sub Totals"
        '
        'chkShowGrandTotals
        '
        Me.chkShowGrandTotals.AutoSize = True
        Me.chkShowGrandTotals.Location = New System.Drawing.Point(36, 5)
        Me.chkShowGrandTotals.Name = "chkShowGrandTotals"
        Me.chkShowGrandTotals.Size = New System.Drawing.Size(82, 18)
        Me.chkShowGrandTotals.TabIndex = 65
        Me.chkShowGrandTotals.Text = "Grand Totals"
        Me.chkShowGrandTotals.ToolTipText = "Should the report show grand totals"
        '
        'fensalixReportBuilderColumnPreview1
        '
        Me.fensalixReportBuilderColumnPreview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fensalixReportBuilderColumnPreview1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fensalixReportBuilderColumnPreview1.Location = New System.Drawing.Point(0, 0)
        Me.fensalixReportBuilderColumnPreview1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.fensalixReportBuilderColumnPreview1.Name = "fensalixReportBuilderColumnPreview1"
        Me.fensalixReportBuilderColumnPreview1.ShowHiddenColumns = False
        Me.fensalixReportBuilderColumnPreview1.Size = New System.Drawing.Size(864, 66)
        Me.fensalixReportBuilderColumnPreview1.TabIndex = 29
        '
        'FENSALIXReportBuilderStep_PickColumns
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlPickColumns)
        Me.Name = "FENSALIXReportBuilderStep_PickColumns"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(864, 540)
        Me.StepDescription = "Select columns from the data source for your report. "
        Me.StepName = "Columns"
        Me.pnlPickColumns.Panel1.ResumeLayout(False)
        Me.pnlPickColumns.Panel2.ResumeLayout(False)
        CType(Me.pnlPickColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPickColumns.ResumeLayout(False)
        Me.pnlPickColumnsInner.Panel1.ResumeLayout(False)
        Me.pnlPickColumnsInner.Panel2.ResumeLayout(False)
        CType(Me.pnlPickColumnsInner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPickColumnsInner.ResumeLayout(False)
        Me.pnlDataSourceColumns.ResumeLayout(False)
        Me.pnlDataSourceColumns.PerformLayout()
        CType(Me.grpColumnsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColumnsList.ResumeLayout(False)
        Me.pnlColumns.Panel1.ResumeLayout(False)
        Me.pnlColumns.Panel2.ResumeLayout(False)
        CType(Me.pnlColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColumns.ResumeLayout(False)
        Me.pnlHeadings.ResumeLayout(False)
        Me.pnlHeadings.PerformLayout()
        CType(Me.cboStartNewPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabHeadings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHeadings.ResumeLayout(False)
        Me.pagHeadings.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.tabColumnType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColumnType.ResumeLayout(False)
        Me.pagReportColumns.ResumeLayout(False)
        Me.pagStatColumns.ResumeLayout(False)
        Me.pnlTotals.ResumeLayout(False)
        Me.pnlTotals.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents chkChangeColumns As Janus.Windows.EditControls.UICheckBox
    Protected WithEvents lblDataSourceColumns As System.Windows.Forms.Label
    Protected WithEvents fensalixReportBuilderColumnPreview1 As TorbeRel.BrivaBex.FENSALIXReportBuilderColumnPreview
    Protected WithEvents pnlDataSourceColumns As System.Windows.Forms.Panel
    Protected WithEvents ColumnUpDown As FENSALIXUpDown
    Protected WithEvents ColumnAllocateUnallocate As FENSALIXAllocateUnallocate
    Protected WithEvents pnlPickColumns As System.Windows.Forms.SplitContainer
    Public WithEvents grdDataSourceColumns As FENSALIXAvailableColumnListNew
    Protected WithEvents grpColumnsList As Janus.Windows.EditControls.UIGroupBox
    Protected WithEvents optUnusedColumns As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents optAllColumns As Janus.Windows.EditControls.UIRadioButton
    Protected WithEvents pagReportColumns As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents pagStatColumns As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents grdStatColumns As TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Protected WithEvents pnlPickColumnsInner As System.Windows.Forms.SplitContainer
    Protected WithEvents btnAddStat As TorbeRel.BrivaBex.CCCCommandButton
    Protected WithEvents btnAddPercentage As TorbeRel.BrivaBex.CCCCommandButton
    Protected WithEvents pnlHeadings As System.Windows.Forms.Panel
    Protected WithEvents grdHeadings As TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Protected WithEvents lblNewPage As System.Windows.Forms.Label
    Protected WithEvents HeadingColumnUpDown As FENSALIXUpDown
    Protected WithEvents HeadingColumnAllocateUnallocate As FENSALIXAllocateUnallocate
    Protected WithEvents cboStartNewPage As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Protected WithEvents chkAggregatedData As TorbeRel.BrivaBex.FENSALIXCheckBox
    Protected WithEvents pnlTotals As System.Windows.Forms.Panel
    Protected WithEvents DatabaseInfoTooltip As TorbeRel.BrivaBex.FENSALIXTooltip
    Protected WithEvents HeadingTotalsUpDown As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Protected WithEvents chkShowSubTotals As Janus.Windows.EditControls.UICheckBox
    Protected WithEvents chkShowGrandTotals As Janus.Windows.EditControls.UICheckBox
    Protected WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents pnlColumns As System.Windows.Forms.SplitContainer
    Protected WithEvents tabHeadings As FENSALIXTab
    Protected WithEvents pagHeadings As Janus.Windows.UI.Tab.UITabPage
    Protected Friend WithEvents tabColumnType As TorbeRel.BrivaBex.FENSALIXTab
    Protected Friend WithEvents grdReportColumns As TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Protected WithEvents lblDefaultFrozenColumns As System.Windows.Forms.Label
    Protected WithEvents DefaultFrozenColumnsUpDown As Janus.Windows.GridEX.EditControls.IntegerUpDown
End Class
