Partial Public Class FENSALIXDataViewSettings
    Inherits FENSALIXDataViewSettingsInner

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites3 As ControlExtensionProperites = New ControlExtensionProperites
        Dim GridFilter_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataViewSettings))
        Dim ControlExtensionProperites4 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites5 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites6 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites7 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites8 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites9 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites10 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites11 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites12 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites13 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites14 As ControlExtensionProperites = New ControlExtensionProperites
        Dim ControlExtensionProperites15 As ControlExtensionProperites = New ControlExtensionProperites
        Me.TabControl = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
        Me.pagColumnSelection = New Janus.Windows.UI.Tab.UITabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GridColumnSelectionAvailableColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnListNew
        Me.Label4 = New System.Windows.Forms.Label
        Me.ctlAllocColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
        Me.FrozenColumnsFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ShouldSizeColumnstoFitGridFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ColumnSelectionUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.grdSelectedColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.pagFilter = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlFilterPanel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPanel(Me.components)
        Me.lblFilterInfo = New System.Windows.Forms.Label
        Me.tipFilterInfo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.FilterUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown
        Me.btnAdvanced = New Janus.Windows.EditControls.UIButton
        Me.btnRemoveFilter = New Janus.Windows.EditControls.UIButton
        Me.btnRemoveAllFilter = New Janus.Windows.EditControls.UIButton
        Me.GridFilter = New Janus.Windows.GridEX.GridEX
        Me.pnlFilterAdvancedPanel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPanel(Me.components)
        Me.grpDataSource = New Janus.Windows.EditControls.UIGroupBox
        Me.btnDataSourceBrowse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnDataSourceView = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.lblViewForReportDataSourceText = New System.Windows.Forms.Label
        Me.pagSortOrder = New Janus.Windows.UI.Tab.UITabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.GridSortOrderAvailableColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnListNew
        Me.Label1 = New System.Windows.Forms.Label
        Me.ctlAllocSort = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
        Me.grdSortOrder = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.Label2 = New System.Windows.Forms.Label
        Me.SortOrderUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown
        Me.pagConditionalFormatting = New Janus.Windows.UI.Tab.UITabPage
        Me.ShouldTurnOffSystemFormattingFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataViewSettings_ConditionalFormattingPanel
        Me.pagViewSettingDetails = New Janus.Windows.UI.Tab.UITabPage
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.grpSavedViewOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.DataViewInfoFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.optViewSaveNew = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optViewSaveCurrent = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.DataViewNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpViewType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.FensalixTooltipSharedSavedViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.FensalixTooltipViewSettingsSomeoneElse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.UserNameFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.optViewSettingsSomeoneElse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.PermissionsTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.AllocateUnallocatePermissions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
        Me.pnlAvailablePermissions = New System.Windows.Forms.Panel
        Me.lblPermissionGroups = New System.Windows.Forms.Label
        Me.grdAvailablePermissions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.pnlViewPermissions = New System.Windows.Forms.Panel
        Me.lblPermissionsGroupsAllocated = New System.Windows.Forms.Label
        Me.grdViewPermissions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.optSystemView = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optViewSettingsShared = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optViewSettingsMy = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpAvailability = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.CurrentScreenFensalixTooltip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.ViewContextFensalixFieldRequiredFieldIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
        Me.optContextCurrentScreenOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.ViewContextFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IsAvailableInViewPickerFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.optContextAllScreens = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.grpDefaultView = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.IsSharedDefaultViewFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IsMyDefaultViewFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpSavedViewIncludes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.IncludesColumnsFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IsFilterFixedFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IncludesFilterFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IncludesSortOrderFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.IncludesConditionalFormattingFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.pagViews = New Janus.Windows.UI.Tab.UITabPage
        Me.tabViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
        Me.pagSavedViews = New Janus.Windows.UI.Tab.UITabPage
        Me.FensalixDataViewInfo1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataViewInfo
        Me.btnCommands = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton
        Me.chkFilterForCurrentContextOnlySavedViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.grpViewTypeList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optViewSettingsSharedList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optViewSettingsMyList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.chkLoadSaveConditionalFormatting = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkLoadSaveFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkLoadSaveCriteria = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkLoadSaveSortOrder = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkLoadSaveColumnSelection = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.grdSavedViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.pagDefaultViews = New Janus.Windows.UI.Tab.UITabPage
        Me.UserToFilterForDefaultViewFensalixTooltip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.chkFilterForCurrentContextOnlyDefaultViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.FensalixTooltip2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.lblUserToFilterFor = New System.Windows.Forms.Label
        Me.cboSelectedUserID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
        Me.lblDefaultViewsPermission = New System.Windows.Forms.Label
        Me.grdDefaultViews = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.pagInfo = New Janus.Windows.UI.Tab.UITabPage
        Me.InfoTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.pnlFiltering = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtInfoFiltering = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.pnlReport = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtInfoReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.pnlDataSource = New System.Windows.Forms.Panel
        Me.btnCopySQL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.FensalixHelpButton1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXHelpButton
        Me.txtInfoDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.grdViewUsage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.txtCurrentContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.lblCurrentContext = New System.Windows.Forms.Label
        Me.FensalixTooltipOKInfo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpDetailsFormLayout = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.pagColumnSelection.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pagFilter.SuspendLayout()
        Me.pnlFilterPanel.SuspendLayout()
        CType(Me.GridFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilterAdvancedPanel.SuspendLayout()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSource.SuspendLayout()
        Me.pagSortOrder.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.pagConditionalFormatting.SuspendLayout()
        Me.pagViewSettingDetails.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.grpSavedViewOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSavedViewOptions.SuspendLayout()
        CType(Me.grpViewType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpViewType.SuspendLayout()
        Me.PermissionsTableLayoutPanel.SuspendLayout()
        Me.pnlAvailablePermissions.SuspendLayout()
        Me.pnlViewPermissions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpAvailability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAvailability.SuspendLayout()
        CType(Me.grpDefaultView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultView.SuspendLayout()
        CType(Me.grpSavedViewIncludes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSavedViewIncludes.SuspendLayout()
        Me.pagViews.SuspendLayout()
        CType(Me.tabViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabViews.SuspendLayout()
        Me.pagSavedViews.SuspendLayout()
        CType(Me.grpViewTypeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpViewTypeList.SuspendLayout()
        Me.pagDefaultViews.SuspendLayout()
        Me.pagInfo.SuspendLayout()
        Me.InfoTableLayoutPanel.SuspendLayout()
        Me.pnlFiltering.SuspendLayout()
        Me.pnlReport.SuspendLayout()
        Me.pnlDataSource.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        CType(Me.grpDetailsFormLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetailsFormLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 540)
        Me.DetailsToolbar.Size = New System.Drawing.Size(878, 38)
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl.BackColor = System.Drawing.Color.Transparent
        Me.TabControl.Location = New System.Drawing.Point(6, 6)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New System.Drawing.Size(872, 528)
        Me.TabControl.TabIndex = 1001
        Me.TabControl.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagColumnSelection, Me.pagFilter, Me.pagSortOrder, Me.pagConditionalFormatting, Me.pagViewSettingDetails, Me.pagViews, Me.pagInfo})
        Me.TabControl.Tag = ControlExtensionProperites1
        Me.TabControl.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote
        '
        'pagColumnSelection
        '
        Me.pagColumnSelection.Controls.Add(Me.SplitContainer1)
        Me.pagColumnSelection.Location = New System.Drawing.Point(1, 21)
        Me.pagColumnSelection.Name = "pagColumnSelection"
        Me.pagColumnSelection.Padding = New System.Windows.Forms.Padding(3)
        Me.pagColumnSelection.Size = New System.Drawing.Size(870, 506)
        Me.pagColumnSelection.TabStop = True
        Me.pagColumnSelection.Text = "Columns"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GridColumnSelectionAvailableColumns)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ctlAllocColumns)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FrozenColumnsFENSALIXField)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ShouldSizeColumnstoFitGridFENSALIXField)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ColumnSelectionUpDown)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdSelectedColumns)
        Me.SplitContainer1.Size = New System.Drawing.Size(864, 500)
        Me.SplitContainer1.SplitterDistance = 382
        Me.SplitContainer1.TabIndex = 0
        '
        'GridColumnSelectionAvailableColumns
        '
        Me.GridColumnSelectionAvailableColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridColumnSelectionAvailableColumns.BackColor = System.Drawing.Color.Transparent
        Me.GridColumnSelectionAvailableColumns.Location = New System.Drawing.Point(6, 18)
        Me.GridColumnSelectionAvailableColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.GridColumnSelectionAvailableColumns.Name = "GridColumnSelectionAvailableColumns"
        Me.GridColumnSelectionAvailableColumns.Size = New System.Drawing.Size(345, 482)
        Me.GridColumnSelectionAvailableColumns.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Available Columns"
        '
        'ctlAllocColumns
        '
        Me.ctlAllocColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlAllocColumns.BackColor = System.Drawing.Color.Transparent
        Me.ctlAllocColumns.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAllocColumns.Location = New System.Drawing.Point(354, 70)
        Me.ctlAllocColumns.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ctlAllocColumns.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ctlAllocColumns.Name = "ctlAllocColumns"
        Me.ctlAllocColumns.Size = New System.Drawing.Size(26, 52)
        Me.ctlAllocColumns.TabIndex = 5
        '
        'FrozenColumnsFENSALIXField
        '
        Me.FrozenColumnsFENSALIXField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrozenColumnsFENSALIXField.ColumnNameForBinding = "FrozenColumns"
        Me.FrozenColumnsFENSALIXField.LabelWidth = 90
        Me.FrozenColumnsFENSALIXField.Location = New System.Drawing.Point(112, 474)
        Me.FrozenColumnsFENSALIXField.Name = "FrozenColumnsFENSALIXField"
        Me.FrozenColumnsFENSALIXField.Size = New System.Drawing.Size(144, 23)
        Me.FrozenColumnsFENSALIXField.TabIndex = 6
        Me.FrozenColumnsFENSALIXField.Tag = ControlExtensionProperites2
        '
        'ShouldSizeColumnstoFitGridFENSALIXField
        '
        Me.ShouldSizeColumnstoFitGridFENSALIXField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShouldSizeColumnstoFitGridFENSALIXField.CaptionOverride = "Auto Fit to Grid"
        Me.ShouldSizeColumnstoFitGridFENSALIXField.ColumnNameForBinding = "ShouldSizeColumnstoFitGrid"
        Me.ShouldSizeColumnstoFitGridFENSALIXField.LabelWidth = 85
        Me.ShouldSizeColumnstoFitGridFENSALIXField.Location = New System.Drawing.Point(3, 474)
        Me.ShouldSizeColumnstoFitGridFENSALIXField.Name = "ShouldSizeColumnstoFitGridFENSALIXField"
        Me.ShouldSizeColumnstoFitGridFENSALIXField.Size = New System.Drawing.Size(103, 23)
        Me.ShouldSizeColumnstoFitGridFENSALIXField.TabIndex = 5
        Me.ShouldSizeColumnstoFitGridFENSALIXField.Tag = ControlExtensionProperites3
        '
        'ColumnSelectionUpDown
        '
        Me.ColumnSelectionUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnSelectionUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ColumnSelectionUpDown.Location = New System.Drawing.Point(449, 70)
        Me.ColumnSelectionUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnSelectionUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnSelectionUpDown.Name = "ColumnSelectionUpDown"
        Me.ColumnSelectionUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ColumnSelectionUpDown.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Selected Columns"
        '
        'grdSelectedColumns
        '
        Me.grdSelectedColumns.AllowFindPanel = False
        Me.grdSelectedColumns.AllowSearchPanel = False
        Me.grdSelectedColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSelectedColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdSelectedColumns.BulkUpdatesCommand.IsEnabled = False
        Me.grdSelectedColumns.BulkUpdatesCommand.IsVisible = False
        Me.grdSelectedColumns.DeleteCommand.IsEnabled = False
        Me.grdSelectedColumns.DeleteCommand.IsVisible = False
        Me.grdSelectedColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSelectedColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSelectedColumns.Location = New System.Drawing.Point(3, 17)
        Me.grdSelectedColumns.Name = "grdSelectedColumns"
        Me.grdSelectedColumns.NewRecordCommand.IsEnabled = False
        Me.grdSelectedColumns.NewRecordCommand.IsVisible = False
        Me.grdSelectedColumns.ShowButtonsPanel = False
        Me.grdSelectedColumns.Size = New System.Drawing.Size(443, 451)
        Me.grdSelectedColumns.SizeColumnstoFitGrid = True
        Me.grdSelectedColumns.TabIndex = 0
        Me.grdSelectedColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSelectedColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdSelectedColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdSelectedColumns.ViewSettingsCommand.IsVisible = False
        Me.grdSelectedColumns.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'pagFilter
        '
        Me.pagFilter.Controls.Add(Me.pnlFilterPanel)
        Me.pagFilter.Controls.Add(Me.pnlFilterAdvancedPanel)
        Me.pagFilter.Location = New System.Drawing.Point(1, 21)
        Me.pagFilter.Name = "pagFilter"
        Me.pagFilter.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFilter.Size = New System.Drawing.Size(870, 506)
        Me.pagFilter.TabStop = True
        Me.pagFilter.Text = "Filters"
        '
        'pnlFilterPanel
        '
        Me.pnlFilterPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFilterPanel.BackColor = System.Drawing.Color.Transparent
        Me.pnlFilterPanel.Controls.Add(Me.lblFilterInfo)
        Me.pnlFilterPanel.Controls.Add(Me.tipFilterInfo)
        Me.pnlFilterPanel.Controls.Add(Me.FilterUpDown)
        Me.pnlFilterPanel.Controls.Add(Me.btnAdvanced)
        Me.pnlFilterPanel.Controls.Add(Me.btnRemoveFilter)
        Me.pnlFilterPanel.Controls.Add(Me.btnRemoveAllFilter)
        Me.pnlFilterPanel.Controls.Add(Me.GridFilter)
        Me.pnlFilterPanel.Location = New System.Drawing.Point(2, 3)
        Me.pnlFilterPanel.Name = "pnlFilterPanel"
        Me.pnlFilterPanel.Size = New System.Drawing.Size(865, 405)
        Me.pnlFilterPanel.TabIndex = 9
        '
        'lblFilterInfo
        '
        Me.lblFilterInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterInfo.Location = New System.Drawing.Point(207, 379)
        Me.lblFilterInfo.Name = "lblFilterInfo"
        Me.lblFilterInfo.Size = New System.Drawing.Size(504, 18)
        Me.lblFilterInfo.TabIndex = 7
        Me.lblFilterInfo.Text = "<FilterTypeAvailable>"
        Me.lblFilterInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tipFilterInfo
        '
        Me.tipFilterInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tipFilterInfo.BackColor = System.Drawing.Color.Transparent
        Me.tipFilterInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tipFilterInfo.HelpTopicURL = "f2a177ba-3358-45a7-8b75-6206c11413da.htm"
        Me.tipFilterInfo.Location = New System.Drawing.Point(715, 381)
        Me.tipFilterInfo.MaximumSize = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.MinimumSize = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.Name = "tipFilterInfo"
        Me.tipFilterInfo.Size = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.TabIndex = 6
        Me.tipFilterInfo.Tooltip = Nothing
        '
        'FilterUpDown
        '
        Me.FilterUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterUpDown.BackColor = System.Drawing.Color.Transparent
        Me.FilterUpDown.Location = New System.Drawing.Point(838, 25)
        Me.FilterUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.Name = "FilterUpDown"
        Me.FilterUpDown.Size = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.TabIndex = 1
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdvanced.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.Button
        Me.btnAdvanced.Location = New System.Drawing.Point(742, 372)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(96, 32)
        Me.btnAdvanced.TabIndex = 4
        Me.btnAdvanced.Text = "Ad&vanced >>"
        '
        'btnRemoveFilter
        '
        Me.btnRemoveFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFilter.Location = New System.Drawing.Point(1, 372)
        Me.btnRemoveFilter.Name = "btnRemoveFilter"
        Me.btnRemoveFilter.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveFilter.TabIndex = 2
        Me.btnRemoveFilter.Text = "&Remove"
        '
        'btnRemoveAllFilter
        '
        Me.btnRemoveAllFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAllFilter.Location = New System.Drawing.Point(103, 372)
        Me.btnRemoveAllFilter.Name = "btnRemoveAllFilter"
        Me.btnRemoveAllFilter.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveAllFilter.TabIndex = 3
        Me.btnRemoveAllFilter.Text = "Re&move All"
        '
        'GridFilter
        '
        Me.GridFilter.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridFilter.AllowCardSizing = False
        Me.GridFilter.AllowColumnDrag = False
        Me.GridFilter.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridFilter.AutoEdit = True
        Me.GridFilter.AutomaticSort = False
        Me.GridFilter.ColumnAutoResize = True
        GridFilter_DesignTimeLayout.LayoutString = resources.GetString("GridFilter_DesignTimeLayout.LayoutString")
        Me.GridFilter.DesignTimeLayout = GridFilter_DesignTimeLayout
        Me.GridFilter.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNewCellOrBeginEdit
        Me.GridFilter.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridFilter.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridFilter.GroupByBoxVisible = False
        Me.GridFilter.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridFilter.Location = New System.Drawing.Point(1, 3)
        Me.GridFilter.Name = "GridFilter"
        Me.GridFilter.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridFilter.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridFilter.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridFilter.Size = New System.Drawing.Size(837, 366)
        Me.GridFilter.TabIndex = 0
        '
        'pnlFilterAdvancedPanel
        '
        Me.pnlFilterAdvancedPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFilterAdvancedPanel.BackColor = System.Drawing.Color.Transparent
        Me.pnlFilterAdvancedPanel.Controls.Add(Me.grpDataSource)
        Me.pnlFilterAdvancedPanel.Location = New System.Drawing.Point(2, 411)
        Me.pnlFilterAdvancedPanel.Name = "pnlFilterAdvancedPanel"
        Me.pnlFilterAdvancedPanel.Size = New System.Drawing.Size(865, 93)
        Me.pnlFilterAdvancedPanel.TabIndex = 8
        '
        'grpDataSource
        '
        Me.grpDataSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataSource.Controls.Add(Me.btnDataSourceBrowse)
        Me.grpDataSource.Controls.Add(Me.btnDataSourceView)
        Me.grpDataSource.Controls.Add(Me.lblViewForReportDataSourceText)
        Me.grpDataSource.Location = New System.Drawing.Point(2, 3)
        Me.grpDataSource.Name = "grpDataSource"
        Me.grpDataSource.Size = New System.Drawing.Size(843, 86)
        Me.grpDataSource.TabIndex = 1
        Me.grpDataSource.Text = "Data Source Filter (Advanced)"
        '
        'btnDataSourceBrowse
        '
        Me.btnDataSourceBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDataSourceBrowse.Location = New System.Drawing.Point(740, 48)
        Me.btnDataSourceBrowse.Name = "btnDataSourceBrowse"
        Me.btnDataSourceBrowse.Size = New System.Drawing.Size(96, 32)
        Me.btnDataSourceBrowse.TabIndex = 1
        Me.btnDataSourceBrowse.Text = "Browse..."
        Me.btnDataSourceBrowse.ToolTipText = "Browse (and filter) the raw data source data"
        Me.btnDataSourceBrowse.Visible = False
        '
        'btnDataSourceView
        '
        Me.btnDataSourceView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDataSourceView.Location = New System.Drawing.Point(740, 10)
        Me.btnDataSourceView.Name = "btnDataSourceView"
        Me.btnDataSourceView.Size = New System.Drawing.Size(96, 32)
        Me.btnDataSourceView.TabIndex = 0
        Me.btnDataSourceView.Text = "Edit..."
        Me.btnDataSourceView.ToolTipText = "Edit Data Source View Settings (filter directly on the data source the report is" & _
            " based on)"
        '
        'lblViewForReportDataSourceText
        '
        Me.lblViewForReportDataSourceText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblViewForReportDataSourceText.Location = New System.Drawing.Point(6, 14)
        Me.lblViewForReportDataSourceText.Name = "lblViewForReportDataSourceText"
        Me.lblViewForReportDataSourceText.Size = New System.Drawing.Size(727, 67)
        Me.lblViewForReportDataSourceText.TabIndex = 2
        '
        'pagSortOrder
        '
        Me.pagSortOrder.Controls.Add(Me.SplitContainer2)
        Me.pagSortOrder.Location = New System.Drawing.Point(1, 21)
        Me.pagSortOrder.Name = "pagSortOrder"
        Me.pagSortOrder.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSortOrder.Size = New System.Drawing.Size(870, 506)
        Me.pagSortOrder.TabStop = True
        Me.pagSortOrder.Text = "Sort Order"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GridSortOrderAvailableColumns)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ctlAllocSort)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.grdSortOrder)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.SortOrderUpDown)
        Me.SplitContainer2.Size = New System.Drawing.Size(864, 500)
        Me.SplitContainer2.SplitterDistance = 382
        Me.SplitContainer2.TabIndex = 0
        '
        'GridSortOrderAvailableColumns
        '
        Me.GridSortOrderAvailableColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridSortOrderAvailableColumns.BackColor = System.Drawing.Color.Transparent
        Me.GridSortOrderAvailableColumns.Location = New System.Drawing.Point(6, 18)
        Me.GridSortOrderAvailableColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.GridSortOrderAvailableColumns.Name = "GridSortOrderAvailableColumns"
        Me.GridSortOrderAvailableColumns.Size = New System.Drawing.Size(345, 483)
        Me.GridSortOrderAvailableColumns.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Available Columns"
        '
        'ctlAllocSort
        '
        Me.ctlAllocSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlAllocSort.BackColor = System.Drawing.Color.Transparent
        Me.ctlAllocSort.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAllocSort.Location = New System.Drawing.Point(354, 70)
        Me.ctlAllocSort.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ctlAllocSort.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ctlAllocSort.Name = "ctlAllocSort"
        Me.ctlAllocSort.Size = New System.Drawing.Size(26, 52)
        Me.ctlAllocSort.TabIndex = 4
        '
        'grdSortOrder
        '
        Me.grdSortOrder.AllowFindPanel = False
        Me.grdSortOrder.AllowSearchPanel = False
        Me.grdSortOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSortOrder.BackColor = System.Drawing.Color.Transparent
        Me.grdSortOrder.BulkUpdatesCommand.IsEnabled = False
        Me.grdSortOrder.BulkUpdatesCommand.IsVisible = False
        Me.grdSortOrder.DeleteCommand.IsEnabled = False
        Me.grdSortOrder.DeleteCommand.IsVisible = False
        Me.grdSortOrder.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSortOrder.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSortOrder.Location = New System.Drawing.Point(2, 17)
        Me.grdSortOrder.Name = "grdSortOrder"
        Me.grdSortOrder.NewRecordCommand.IsEnabled = False
        Me.grdSortOrder.NewRecordCommand.IsVisible = False
        Me.grdSortOrder.ShowButtonsPanel = False
        Me.grdSortOrder.Size = New System.Drawing.Size(444, 483)
        Me.grdSortOrder.SizeColumnstoFitGrid = True
        Me.grdSortOrder.TabIndex = 5
        Me.grdSortOrder.ViewDetailsCommand.IsEnabled = False
        Me.grdSortOrder.ViewDetailsCommand.IsVisible = False
        Me.grdSortOrder.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSortOrder.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSortOrder.ViewSettingsCommand.AllowFiltering = False
        Me.grdSortOrder.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdSortOrder.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSortOrder.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSortOrder.ViewSettingsCommand.AllowSorting = False
        Me.grdSortOrder.ViewSettingsCommand.IsEnabled = False
        Me.grdSortOrder.ViewSettingsCommand.IsVisible = False
        Me.grdSortOrder.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Sort Order Columns"
        '
        'SortOrderUpDown
        '
        Me.SortOrderUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SortOrderUpDown.BackColor = System.Drawing.Color.Transparent
        Me.SortOrderUpDown.Location = New System.Drawing.Point(449, 70)
        Me.SortOrderUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.SortOrderUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.SortOrderUpDown.Name = "SortOrderUpDown"
        Me.SortOrderUpDown.Size = New System.Drawing.Size(26, 52)
        Me.SortOrderUpDown.TabIndex = 4
        '
        'pagConditionalFormatting
        '
        Me.pagConditionalFormatting.Controls.Add(Me.ShouldTurnOffSystemFormattingFensalixField)
        Me.pagConditionalFormatting.Controls.Add(Me.FensalixDataViewSettings_ConditionalFormattingPanel1)
        Me.pagConditionalFormatting.Location = New System.Drawing.Point(1, 21)
        Me.pagConditionalFormatting.Name = "pagConditionalFormatting"
        Me.pagConditionalFormatting.Padding = New System.Windows.Forms.Padding(3)
        Me.pagConditionalFormatting.Size = New System.Drawing.Size(870, 506)
        Me.pagConditionalFormatting.TabStop = True
        Me.pagConditionalFormatting.Text = "Conditional Formatting"
        '
        'ShouldTurnOffSystemFormattingFensalixField
        '
        Me.ShouldTurnOffSystemFormattingFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShouldTurnOffSystemFormattingFensalixField.CaptionOverride = "Hide system formatting"
        Me.ShouldTurnOffSystemFormattingFensalixField.ColumnNameForBinding = "ShouldTurnOffSystemFormatting"
        Me.ShouldTurnOffSystemFormattingFensalixField.LabelWidth = 130
        Me.ShouldTurnOffSystemFormattingFensalixField.Location = New System.Drawing.Point(688, 473)
        Me.ShouldTurnOffSystemFormattingFensalixField.Name = "ShouldTurnOffSystemFormattingFensalixField"
        Me.ShouldTurnOffSystemFormattingFensalixField.Size = New System.Drawing.Size(150, 23)
        Me.ShouldTurnOffSystemFormattingFensalixField.TabIndex = 5
        Me.ShouldTurnOffSystemFormattingFensalixField.Tag = ControlExtensionProperites4
        '
        'FensalixDataViewSettings_ConditionalFormattingPanel1
        '
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.Name = "FensalixDataViewSettings_ConditionalFormattingPanel1"
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.Size = New System.Drawing.Size(858, 494)
        Me.FensalixDataViewSettings_ConditionalFormattingPanel1.TabIndex = 1
        '
        'pagViewSettingDetails
        '
        Me.pagViewSettingDetails.Controls.Add(Me.TableLayoutPanel2)
        Me.pagViewSettingDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagViewSettingDetails.Name = "pagViewSettingDetails"
        Me.pagViewSettingDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagViewSettingDetails.Size = New System.Drawing.Size(870, 506)
        Me.pagViewSettingDetails.TabStop = True
        Me.pagViewSettingDetails.Text = "View Setting Details"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.grpSavedViewOptions, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.grpViewType, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.47826!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 56.52174!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 142.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(871, 506)
        Me.TableLayoutPanel2.TabIndex = 28
        '
        'grpSavedViewOptions
        '
        Me.grpSavedViewOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpSavedViewOptions.BindableValue = Nothing
        Me.grpSavedViewOptions.Controls.Add(Me.DataViewInfoFENSALIXField)
        Me.grpSavedViewOptions.Controls.Add(Me.optViewSaveNew)
        Me.grpSavedViewOptions.Controls.Add(Me.optViewSaveCurrent)
        Me.grpSavedViewOptions.Controls.Add(Me.DataViewNameFENSALIXField)
        Me.grpSavedViewOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSavedViewOptions.Location = New System.Drawing.Point(3, 3)
        Me.grpSavedViewOptions.Name = "grpSavedViewOptions"
        Me.grpSavedViewOptions.Size = New System.Drawing.Size(863, 152)
        Me.grpSavedViewOptions.TabIndex = 21
        Me.grpSavedViewOptions.Text = "View to Save"
        '
        'DataViewInfoFENSALIXField
        '
        Me.DataViewInfoFENSALIXField.AllowMultiLine = True
        Me.DataViewInfoFENSALIXField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataViewInfoFENSALIXField.AutoHeight = False
        Me.DataViewInfoFENSALIXField.AutoWidth = False
        Me.DataViewInfoFENSALIXField.ColumnNameForBinding = "DataViewInfo"
        Me.DataViewInfoFENSALIXField.LabelWidth = 109
        Me.DataViewInfoFENSALIXField.Location = New System.Drawing.Point(12, 65)
        Me.DataViewInfoFENSALIXField.Name = "DataViewInfoFENSALIXField"
        Me.DataViewInfoFENSALIXField.Size = New System.Drawing.Size(845, 81)
        Me.DataViewInfoFENSALIXField.SpellCheckingOverride = True
        Me.DataViewInfoFENSALIXField.TabIndex = 15
        Me.DataViewInfoFENSALIXField.Tag = ControlExtensionProperites5
        '
        'optViewSaveNew
        '
        Me.optViewSaveNew.AutoSize = True
        Me.optViewSaveNew.Location = New System.Drawing.Point(118, 15)
        Me.optViewSaveNew.Name = "optViewSaveNew"
        Me.optViewSaveNew.Size = New System.Drawing.Size(112, 18)
        Me.optViewSaveNew.TabIndex = 1
        Me.optViewSaveNew.Text = "Create a New View"
        '
        'optViewSaveCurrent
        '
        Me.optViewSaveCurrent.AutoSize = True
        Me.optViewSaveCurrent.Checked = True
        Me.optViewSaveCurrent.Location = New System.Drawing.Point(12, 15)
        Me.optViewSaveCurrent.Name = "optViewSaveCurrent"
        Me.optViewSaveCurrent.Size = New System.Drawing.Size(96, 18)
        Me.optViewSaveCurrent.TabIndex = 0
        Me.optViewSaveCurrent.TabStop = True
        Me.optViewSaveCurrent.Text = "Update Current"
        '
        'DataViewNameFENSALIXField
        '
        Me.DataViewNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataViewNameFENSALIXField.AutoWidth = False
        Me.DataViewNameFENSALIXField.ColumnNameForBinding = "DataViewName"
        Me.DataViewNameFENSALIXField.LabelWidth = 109
        Me.DataViewNameFENSALIXField.Location = New System.Drawing.Point(12, 37)
        Me.DataViewNameFENSALIXField.Name = "DataViewNameFENSALIXField"
        Me.DataViewNameFENSALIXField.Size = New System.Drawing.Size(845, 23)
        Me.DataViewNameFENSALIXField.SpellCheckingOverride = True
        Me.DataViewNameFENSALIXField.TabIndex = 14
        Me.DataViewNameFENSALIXField.Tag = ControlExtensionProperites6
        '
        'grpViewType
        '
        Me.grpViewType.BackColor = System.Drawing.Color.Transparent
        Me.grpViewType.BindableValue = Nothing
        Me.grpViewType.Controls.Add(Me.FensalixTooltipSharedSavedViews)
        Me.grpViewType.Controls.Add(Me.FensalixTooltipViewSettingsSomeoneElse)
        Me.grpViewType.Controls.Add(Me.UserNameFensalixField)
        Me.grpViewType.Controls.Add(Me.optViewSettingsSomeoneElse)
        Me.grpViewType.Controls.Add(Me.PermissionsTableLayoutPanel)
        Me.grpViewType.Controls.Add(Me.optSystemView)
        Me.grpViewType.Controls.Add(Me.optViewSettingsShared)
        Me.grpViewType.Controls.Add(Me.optViewSettingsMy)
        Me.grpViewType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpViewType.Location = New System.Drawing.Point(3, 161)
        Me.grpViewType.Name = "grpViewType"
        Me.grpViewType.Size = New System.Drawing.Size(863, 199)
        Me.grpViewType.TabIndex = 19
        Me.grpViewType.Text = "View Access"
        '
        'FensalixTooltipSharedSavedViews
        '
        Me.FensalixTooltipSharedSavedViews.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipSharedSavedViews.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipSharedSavedViews.Location = New System.Drawing.Point(188, 40)
        Me.FensalixTooltipSharedSavedViews.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSharedSavedViews.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSharedSavedViews.Name = "FensalixTooltipSharedSavedViews"
        Me.FensalixTooltipSharedSavedViews.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSharedSavedViews.TabIndex = 10
        Me.FensalixTooltipSharedSavedViews.Tooltip = "Users need the ""SharedSavedViews, Add"" permission to be able to save a view as ""S" & _
            "hared""."
        '
        'FensalixTooltipViewSettingsSomeoneElse
        '
        Me.FensalixTooltipViewSettingsSomeoneElse.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipViewSettingsSomeoneElse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipViewSettingsSomeoneElse.Location = New System.Drawing.Point(188, 64)
        Me.FensalixTooltipViewSettingsSomeoneElse.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipViewSettingsSomeoneElse.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipViewSettingsSomeoneElse.Name = "FensalixTooltipViewSettingsSomeoneElse"
        Me.FensalixTooltipViewSettingsSomeoneElse.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipViewSettingsSomeoneElse.TabIndex = 9
        Me.FensalixTooltipViewSettingsSomeoneElse.Tooltip = "<Tooltip set in code>"
        '
        'UserNameFensalixField
        '
        Me.UserNameFensalixField.AutoWidth = False
        Me.UserNameFensalixField.ColumnNameForBinding = "SystemUserID"
        Me.UserNameFensalixField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.FENSALIXComboBox
        Me.UserNameFensalixField.LabelWidth = 95
        Me.UserNameFensalixField.Location = New System.Drawing.Point(12, 88)
        Me.UserNameFensalixField.Name = "UserNameFensalixField"
        Me.UserNameFensalixField.Size = New System.Drawing.Size(222, 23)
        Me.UserNameFensalixField.TabIndex = 8
        '
        'optViewSettingsSomeoneElse
        '
        Me.optViewSettingsSomeoneElse.AutoSize = True
        Me.optViewSettingsSomeoneElse.Location = New System.Drawing.Point(12, 64)
        Me.optViewSettingsSomeoneElse.Name = "optViewSettingsSomeoneElse"
        Me.optViewSettingsSomeoneElse.Size = New System.Drawing.Size(155, 18)
        Me.optViewSettingsSomeoneElse.TabIndex = 7
        Me.optViewSettingsSomeoneElse.Text = "Move/Copy to another User"
        '
        'PermissionsTableLayoutPanel
        '
        Me.PermissionsTableLayoutPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PermissionsTableLayoutPanel.ColumnCount = 3
        Me.PermissionsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PermissionsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.PermissionsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PermissionsTableLayoutPanel.Controls.Add(Me.AllocateUnallocatePermissions, 1, 0)
        Me.PermissionsTableLayoutPanel.Controls.Add(Me.pnlAvailablePermissions, 0, 0)
        Me.PermissionsTableLayoutPanel.Controls.Add(Me.pnlViewPermissions, 2, 0)
        Me.PermissionsTableLayoutPanel.Location = New System.Drawing.Point(242, 9)
        Me.PermissionsTableLayoutPanel.Name = "PermissionsTableLayoutPanel"
        Me.PermissionsTableLayoutPanel.RowCount = 1
        Me.PermissionsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PermissionsTableLayoutPanel.Size = New System.Drawing.Size(615, 187)
        Me.PermissionsTableLayoutPanel.TabIndex = 6
        '
        'AllocateUnallocatePermissions
        '
        Me.AllocateUnallocatePermissions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AllocateUnallocatePermissions.BackColor = System.Drawing.Color.Transparent
        Me.AllocateUnallocatePermissions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllocateUnallocatePermissions.Location = New System.Drawing.Point(295, 67)
        Me.AllocateUnallocatePermissions.MaximumSize = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocatePermissions.MinimumSize = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocatePermissions.Name = "AllocateUnallocatePermissions"
        Me.AllocateUnallocatePermissions.Size = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocatePermissions.TabIndex = 5
        '
        'pnlAvailablePermissions
        '
        Me.pnlAvailablePermissions.Controls.Add(Me.lblPermissionGroups)
        Me.pnlAvailablePermissions.Controls.Add(Me.grdAvailablePermissions)
        Me.pnlAvailablePermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAvailablePermissions.Location = New System.Drawing.Point(3, 3)
        Me.pnlAvailablePermissions.Name = "pnlAvailablePermissions"
        Me.pnlAvailablePermissions.Size = New System.Drawing.Size(286, 181)
        Me.pnlAvailablePermissions.TabIndex = 6
        '
        'lblPermissionGroups
        '
        Me.lblPermissionGroups.AutoSize = True
        Me.lblPermissionGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPermissionGroups.Location = New System.Drawing.Point(0, 0)
        Me.lblPermissionGroups.Name = "lblPermissionGroups"
        Me.lblPermissionGroups.Size = New System.Drawing.Size(108, 13)
        Me.lblPermissionGroups.TabIndex = 7
        Me.lblPermissionGroups.Text = "Available Permissions"
        '
        'grdAvailablePermissions
        '
        Me.grdAvailablePermissions.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdAvailablePermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailablePermissions.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailablePermissions.BulkUpdatesCommand.IsEnabled = False
        Me.grdAvailablePermissions.Location = New System.Drawing.Point(0, 14)
        Me.grdAvailablePermissions.Name = "grdAvailablePermissions"
        Me.grdAvailablePermissions.NewRecordCommand.IsEnabled = False
        Me.grdAvailablePermissions.NewRecordCommand.IsVisible = False
        Me.grdAvailablePermissions.SearchPanelType = EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
        Me.grdAvailablePermissions.ShowButtonsPanel = False
        Me.grdAvailablePermissions.Size = New System.Drawing.Size(286, 167)
        Me.grdAvailablePermissions.SizeColumnstoFitGrid = True
        Me.grdAvailablePermissions.TabIndex = 6
        Me.grdAvailablePermissions.ViewDetailsCommand.IsEnabled = False
        Me.grdAvailablePermissions.ViewDetailsCommand.IsVisible = False
        Me.grdAvailablePermissions.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        '
        'pnlViewPermissions
        '
        Me.pnlViewPermissions.Controls.Add(Me.lblPermissionsGroupsAllocated)
        Me.pnlViewPermissions.Controls.Add(Me.grdViewPermissions)
        Me.pnlViewPermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlViewPermissions.Location = New System.Drawing.Point(326, 3)
        Me.pnlViewPermissions.Name = "pnlViewPermissions"
        Me.pnlViewPermissions.Size = New System.Drawing.Size(286, 181)
        Me.pnlViewPermissions.TabIndex = 7
        '
        'lblPermissionsGroupsAllocated
        '
        Me.lblPermissionsGroupsAllocated.AutoSize = True
        Me.lblPermissionsGroupsAllocated.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPermissionsGroupsAllocated.Location = New System.Drawing.Point(0, 0)
        Me.lblPermissionsGroupsAllocated.Name = "lblPermissionsGroupsAllocated"
        Me.lblPermissionsGroupsAllocated.Size = New System.Drawing.Size(134, 13)
        Me.lblPermissionsGroupsAllocated.TabIndex = 5
        Me.lblPermissionsGroupsAllocated.Text = "Allocated View Permissions"
        '
        'grdViewPermissions
        '
        Me.grdViewPermissions.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdViewPermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdViewPermissions.BackColor = System.Drawing.Color.Transparent
        Me.grdViewPermissions.BulkUpdatesCommand.IsEnabled = False
        Me.grdViewPermissions.Location = New System.Drawing.Point(0, 14)
        Me.grdViewPermissions.Name = "grdViewPermissions"
        Me.grdViewPermissions.NewRecordCommand.IsEnabled = False
        Me.grdViewPermissions.NewRecordCommand.IsVisible = False
        Me.grdViewPermissions.ShowButtonsPanel = False
        Me.grdViewPermissions.Size = New System.Drawing.Size(286, 167)
        Me.grdViewPermissions.SizeColumnstoFitGrid = True
        Me.grdViewPermissions.TabIndex = 4
        Me.grdViewPermissions.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        '
        'optSystemView
        '
        Me.optSystemView.AutoSize = True
        Me.optSystemView.Location = New System.Drawing.Point(12, 147)
        Me.optSystemView.Name = "optSystemView"
        Me.optSystemView.Size = New System.Drawing.Size(171, 18)
        Me.optSystemView.TabIndex = 2
        Me.optSystemView.Text = "Fixed System View (Devel only)"
        Me.optSystemView.Visible = False
        '
        'optViewSettingsShared
        '
        Me.optViewSettingsShared.AutoSize = True
        Me.optViewSettingsShared.Location = New System.Drawing.Point(12, 40)
        Me.optViewSettingsShared.Name = "optViewSettingsShared"
        Me.optViewSettingsShared.Size = New System.Drawing.Size(118, 18)
        Me.optViewSettingsShared.TabIndex = 1
        Me.optViewSettingsShared.Text = "Shared Saved Views"
        '
        'optViewSettingsMy
        '
        Me.optViewSettingsMy.AutoSize = True
        Me.optViewSettingsMy.Checked = True
        Me.optViewSettingsMy.Location = New System.Drawing.Point(12, 16)
        Me.optViewSettingsMy.Name = "optViewSettingsMy"
        Me.optViewSettingsMy.Size = New System.Drawing.Size(98, 18)
        Me.optViewSettingsMy.TabIndex = 0
        Me.optViewSettingsMy.TabStop = True
        Me.optViewSettingsMy.Text = "My Saved Views"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpDetailsFormLayout)
        Me.Panel1.Controls.Add(Me.grpAvailability)
        Me.Panel1.Controls.Add(Me.grpDefaultView)
        Me.Panel1.Controls.Add(Me.grpSavedViewIncludes)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 366)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(863, 137)
        Me.Panel1.TabIndex = 22
        '
        'grpAvailability
        '
        Me.grpAvailability.BackColor = System.Drawing.Color.Transparent
        Me.grpAvailability.BindableValue = Nothing
        Me.grpAvailability.Controls.Add(Me.CurrentScreenFensalixTooltip)
        Me.grpAvailability.Controls.Add(Me.ViewContextFensalixFieldRequiredFieldIcon)
        Me.grpAvailability.Controls.Add(Me.optContextCurrentScreenOnly)
        Me.grpAvailability.Controls.Add(Me.ViewContextFensalixField)
        Me.grpAvailability.Controls.Add(Me.IsAvailableInViewPickerFENSALIXField)
        Me.grpAvailability.Controls.Add(Me.optContextAllScreens)
        Me.grpAvailability.Location = New System.Drawing.Point(0, 91)
        Me.grpAvailability.Name = "grpAvailability"
        Me.grpAvailability.Size = New System.Drawing.Size(635, 42)
        Me.grpAvailability.TabIndex = 25
        Me.grpAvailability.Text = "View Picker Availability"
        '
        'CurrentScreenFensalixTooltip
        '
        Me.CurrentScreenFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.CurrentScreenFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CurrentScreenFensalixTooltip.Location = New System.Drawing.Point(611, 16)
        Me.CurrentScreenFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.CurrentScreenFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.CurrentScreenFensalixTooltip.Name = "CurrentScreenFensalixTooltip"
        Me.CurrentScreenFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.CurrentScreenFensalixTooltip.TabIndex = 23
        Me.CurrentScreenFensalixTooltip.Tooltip = "Users need the ""SharedSavedViews, Add"" permission to be able to save a view as ""S" & _
            "hared""."
        '
        'ViewContextFensalixFieldRequiredFieldIcon
        '
        Me.ViewContextFensalixFieldRequiredFieldIcon.Location = New System.Drawing.Point(341, 20)
        Me.ViewContextFensalixFieldRequiredFieldIcon.Margin = New System.Windows.Forms.Padding(4)
        Me.ViewContextFensalixFieldRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.ViewContextFensalixFieldRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.ViewContextFensalixFieldRequiredFieldIcon.Name = "ViewContextFensalixFieldRequiredFieldIcon"
        Me.ViewContextFensalixFieldRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.ViewContextFensalixFieldRequiredFieldIcon.TabIndex = 22
        '
        'optContextCurrentScreenOnly
        '
        Me.optContextCurrentScreenOnly.AutoSize = True
        Me.optContextCurrentScreenOnly.BackColor = System.Drawing.Color.Transparent
        Me.optContextCurrentScreenOnly.Location = New System.Drawing.Point(242, 16)
        Me.optContextCurrentScreenOnly.Name = "optContextCurrentScreenOnly"
        Me.optContextCurrentScreenOnly.Size = New System.Drawing.Size(97, 18)
        Me.optContextCurrentScreenOnly.TabIndex = 1
        Me.optContextCurrentScreenOnly.Text = "Only the screen"
        '
        'ViewContextFensalixField
        '
        Me.ViewContextFensalixField.CaptionOverride = "View Context (Only the screen...)"
        Me.ViewContextFensalixField.ColumnNameForBinding = "ViewContext"
        Me.ViewContextFensalixField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.FENSALIXComboBox
        Me.ViewContextFensalixField.LabelWidth = 0
        Me.ViewContextFensalixField.Location = New System.Drawing.Point(352, 13)
        Me.ViewContextFensalixField.Name = "ViewContextFensalixField"
        Me.ViewContextFensalixField.Size = New System.Drawing.Size(256, 24)
        Me.ViewContextFensalixField.TabIndex = 21
        Me.ViewContextFensalixField.Tag = ControlExtensionProperites7
        '
        'IsAvailableInViewPickerFENSALIXField
        '
        Me.IsAvailableInViewPickerFENSALIXField.CaptionOverride = "Is Available"
        Me.IsAvailableInViewPickerFENSALIXField.ColumnNameForBinding = "IsAvailableInViewPicker"
        Me.IsAvailableInViewPickerFENSALIXField.CustomDataControlTooltipTextShowIcon = True
        Me.IsAvailableInViewPickerFENSALIXField.LabelWidth = 107
        Me.IsAvailableInViewPickerFENSALIXField.Location = New System.Drawing.Point(12, 13)
        Me.IsAvailableInViewPickerFENSALIXField.Name = "IsAvailableInViewPickerFENSALIXField"
        Me.IsAvailableInViewPickerFENSALIXField.Size = New System.Drawing.Size(142, 24)
        Me.IsAvailableInViewPickerFENSALIXField.TabIndex = 20
        Me.IsAvailableInViewPickerFENSALIXField.Tag = ControlExtensionProperites8
        '
        'optContextAllScreens
        '
        Me.optContextAllScreens.AutoSize = True
        Me.optContextAllScreens.BackColor = System.Drawing.Color.Transparent
        Me.optContextAllScreens.Checked = True
        Me.optContextAllScreens.Location = New System.Drawing.Point(164, 16)
        Me.optContextAllScreens.Name = "optContextAllScreens"
        Me.optContextAllScreens.Size = New System.Drawing.Size(72, 18)
        Me.optContextAllScreens.TabIndex = 0
        Me.optContextAllScreens.TabStop = True
        Me.optContextAllScreens.Text = "All screens"
        '
        'grpDefaultView
        '
        Me.grpDefaultView.BackColor = System.Drawing.Color.Transparent
        Me.grpDefaultView.BindableValue = Nothing
        Me.grpDefaultView.Controls.Add(Me.IsSharedDefaultViewFensalixField)
        Me.grpDefaultView.Controls.Add(Me.IsMyDefaultViewFensalixField)
        Me.grpDefaultView.Location = New System.Drawing.Point(0, 0)
        Me.grpDefaultView.Name = "grpDefaultView"
        Me.grpDefaultView.Size = New System.Drawing.Size(325, 41)
        Me.grpDefaultView.TabIndex = 22
        Me.grpDefaultView.Text = "Default View"
        '
        'IsSharedDefaultViewFensalixField
        '
        Me.IsSharedDefaultViewFensalixField.ColumnNameForBinding = "IsSharedDefaultView"
        Me.IsSharedDefaultViewFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.IsSharedDefaultViewFensalixField.IsEditableOverride = True
        Me.IsSharedDefaultViewFensalixField.LabelWidth = 125
        Me.IsSharedDefaultViewFensalixField.Location = New System.Drawing.Point(160, 13)
        Me.IsSharedDefaultViewFensalixField.Name = "IsSharedDefaultViewFensalixField"
        Me.IsSharedDefaultViewFensalixField.Size = New System.Drawing.Size(160, 24)
        Me.IsSharedDefaultViewFensalixField.TabIndex = 29
        Me.IsSharedDefaultViewFensalixField.Tag = ControlExtensionProperites9
        '
        'IsMyDefaultViewFensalixField
        '
        Me.IsMyDefaultViewFensalixField.ColumnNameForBinding = "IsMyDefaultView"
        Me.IsMyDefaultViewFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.IsMyDefaultViewFensalixField.IsEditableOverride = True
        Me.IsMyDefaultViewFensalixField.LabelWidth = 107
        Me.IsMyDefaultViewFensalixField.Location = New System.Drawing.Point(12, 13)
        Me.IsMyDefaultViewFensalixField.Name = "IsMyDefaultViewFensalixField"
        Me.IsMyDefaultViewFensalixField.Size = New System.Drawing.Size(142, 24)
        Me.IsMyDefaultViewFensalixField.TabIndex = 28
        Me.IsMyDefaultViewFensalixField.Tag = ControlExtensionProperites10
        '
        'grpSavedViewIncludes
        '
        Me.grpSavedViewIncludes.BackColor = System.Drawing.Color.Transparent
        Me.grpSavedViewIncludes.BindableValue = Nothing
        Me.grpSavedViewIncludes.Controls.Add(Me.IncludesColumnsFENSALIXField)
        Me.grpSavedViewIncludes.Controls.Add(Me.IsFilterFixedFensalixField)
        Me.grpSavedViewIncludes.Controls.Add(Me.IncludesFilterFENSALIXField)
        Me.grpSavedViewIncludes.Controls.Add(Me.IncludesSortOrderFENSALIXField)
        Me.grpSavedViewIncludes.Controls.Add(Me.IncludesConditionalFormattingFENSALIXField)
        Me.grpSavedViewIncludes.Location = New System.Drawing.Point(0, 45)
        Me.grpSavedViewIncludes.Name = "grpSavedViewIncludes"
        Me.grpSavedViewIncludes.Size = New System.Drawing.Size(635, 42)
        Me.grpSavedViewIncludes.TabIndex = 24
        Me.grpSavedViewIncludes.Text = "Saved View Includes..."
        '
        'IncludesColumnsFENSALIXField
        '
        Me.IncludesColumnsFENSALIXField.CaptionOverride = "Columns"
        Me.IncludesColumnsFENSALIXField.ColumnNameForBinding = "IncludesColumns"
        Me.IncludesColumnsFENSALIXField.LabelWidth = 107
        Me.IncludesColumnsFENSALIXField.Location = New System.Drawing.Point(12, 15)
        Me.IncludesColumnsFENSALIXField.Name = "IncludesColumnsFENSALIXField"
        Me.IncludesColumnsFENSALIXField.Size = New System.Drawing.Size(124, 24)
        Me.IncludesColumnsFENSALIXField.TabIndex = 16
        Me.IncludesColumnsFENSALIXField.Tag = ControlExtensionProperites11
        '
        'IsFilterFixedFensalixField
        '
        Me.IsFilterFixedFensalixField.ColumnNameForBinding = "IsFilterFixed"
        Me.IsFilterFixedFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.IsFilterFixedFensalixField.LabelWidth = 85
        Me.IsFilterFixedFensalixField.Location = New System.Drawing.Point(245, 15)
        Me.IsFilterFixedFensalixField.Name = "IsFilterFixedFensalixField"
        Me.IsFilterFixedFensalixField.Size = New System.Drawing.Size(119, 24)
        Me.IsFilterFixedFensalixField.TabIndex = 23
        Me.IsFilterFixedFensalixField.Tag = ControlExtensionProperites12
        '
        'IncludesFilterFENSALIXField
        '
        Me.IncludesFilterFENSALIXField.CaptionOverride = "Filters"
        Me.IncludesFilterFENSALIXField.ColumnNameForBinding = "IncludesFilter"
        Me.IncludesFilterFENSALIXField.LabelWidth = 60
        Me.IncludesFilterFENSALIXField.Location = New System.Drawing.Point(163, 15)
        Me.IncludesFilterFENSALIXField.Name = "IncludesFilterFENSALIXField"
        Me.IncludesFilterFENSALIXField.Size = New System.Drawing.Size(78, 24)
        Me.IncludesFilterFENSALIXField.TabIndex = 17
        Me.IncludesFilterFENSALIXField.Tag = ControlExtensionProperites13
        '
        'IncludesSortOrderFENSALIXField
        '
        Me.IncludesSortOrderFENSALIXField.CaptionOverride = "Sort Order"
        Me.IncludesSortOrderFENSALIXField.ColumnNameForBinding = "IncludesSortOrder"
        Me.IncludesSortOrderFENSALIXField.LabelWidth = 65
        Me.IncludesSortOrderFENSALIXField.Location = New System.Drawing.Point(386, 15)
        Me.IncludesSortOrderFENSALIXField.Name = "IncludesSortOrderFENSALIXField"
        Me.IncludesSortOrderFENSALIXField.Size = New System.Drawing.Size(82, 24)
        Me.IncludesSortOrderFENSALIXField.TabIndex = 18
        Me.IncludesSortOrderFENSALIXField.Tag = ControlExtensionProperites14
        '
        'IncludesConditionalFormattingFENSALIXField
        '
        Me.IncludesConditionalFormattingFENSALIXField.CaptionOverride = "Conditional Formatting"
        Me.IncludesConditionalFormattingFENSALIXField.ColumnNameForBinding = "IncludesConditionalFormatting"
        Me.IncludesConditionalFormattingFENSALIXField.LabelWidth = 120
        Me.IncludesConditionalFormattingFENSALIXField.Location = New System.Drawing.Point(484, 15)
        Me.IncludesConditionalFormattingFENSALIXField.Name = "IncludesConditionalFormattingFENSALIXField"
        Me.IncludesConditionalFormattingFENSALIXField.Size = New System.Drawing.Size(137, 24)
        Me.IncludesConditionalFormattingFENSALIXField.TabIndex = 19
        Me.IncludesConditionalFormattingFENSALIXField.Tag = ControlExtensionProperites15
        '
        'pagViews
        '
        Me.pagViews.Controls.Add(Me.tabViews)
        Me.pagViews.Location = New System.Drawing.Point(1, 21)
        Me.pagViews.Name = "pagViews"
        Me.pagViews.Padding = New System.Windows.Forms.Padding(3)
        Me.pagViews.Size = New System.Drawing.Size(870, 506)
        Me.pagViews.TabStop = True
        Me.pagViews.Text = "Views"
        '
        'tabViews
        '
        Me.tabViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabViews.BackColor = System.Drawing.Color.Transparent
        Me.tabViews.Location = New System.Drawing.Point(6, 6)
        Me.tabViews.Name = "tabViews"
        Me.tabViews.Size = New System.Drawing.Size(858, 494)
        Me.tabViews.TabIndex = 27
        Me.tabViews.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagSavedViews, Me.pagDefaultViews})
        Me.tabViews.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote
        '
        'pagSavedViews
        '
        Me.pagSavedViews.Controls.Add(Me.FensalixDataViewInfo1)
        Me.pagSavedViews.Controls.Add(Me.btnCommands)
        Me.pagSavedViews.Controls.Add(Me.chkFilterForCurrentContextOnlySavedViews)
        Me.pagSavedViews.Controls.Add(Me.grpViewTypeList)
        Me.pagSavedViews.Controls.Add(Me.chkLoadSaveConditionalFormatting)
        Me.pagSavedViews.Controls.Add(Me.chkLoadSaveFilter)
        Me.pagSavedViews.Controls.Add(Me.chkLoadSaveCriteria)
        Me.pagSavedViews.Controls.Add(Me.chkLoadSaveSortOrder)
        Me.pagSavedViews.Controls.Add(Me.chkLoadSaveColumnSelection)
        Me.pagSavedViews.Controls.Add(Me.grdSavedViews)
        Me.pagSavedViews.Location = New System.Drawing.Point(1, 21)
        Me.pagSavedViews.Name = "pagSavedViews"
        Me.pagSavedViews.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSavedViews.Size = New System.Drawing.Size(856, 472)
        Me.pagSavedViews.TabStop = True
        Me.pagSavedViews.Text = "Saved Views"
        '
        'FensalixDataViewInfo1
        '
        Me.FensalixDataViewInfo1.Location = New System.Drawing.Point(363, 434)
        Me.FensalixDataViewInfo1.Margin = New System.Windows.Forms.Padding(4)
        Me.FensalixDataViewInfo1.Name = "FensalixDataViewInfo1"
        Me.FensalixDataViewInfo1.Size = New System.Drawing.Size(40, 32)
        Me.FensalixDataViewInfo1.TabIndex = 29
        Me.FensalixDataViewInfo1.ToolTip = "Lists what other parts of the system are using this saved Data View."
        '
        'btnCommands
        '
        Me.btnCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCommands.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolbarDropDown
        Me.btnCommands.Image = CType(resources.GetObject("btnCommands.Image"), System.Drawing.Image)
        Me.btnCommands.Location = New System.Drawing.Point(317, 434)
        Me.btnCommands.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnCommands.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnCommands.Name = "btnCommands"
        Me.btnCommands.Size = New System.Drawing.Size(40, 32)
        Me.btnCommands.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnCommands.TabIndex = 28
        Me.btnCommands.ToolTipText = "Use Drop down command list to execute commands"
        '
        'chkFilterForCurrentContextOnlySavedViews
        '
        Me.chkFilterForCurrentContextOnlySavedViews.AutoSize = True
        Me.chkFilterForCurrentContextOnlySavedViews.Checked = True
        Me.chkFilterForCurrentContextOnlySavedViews.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilterForCurrentContextOnlySavedViews.Location = New System.Drawing.Point(272, 22)
        Me.chkFilterForCurrentContextOnlySavedViews.Name = "chkFilterForCurrentContextOnlySavedViews"
        Me.chkFilterForCurrentContextOnlySavedViews.Size = New System.Drawing.Size(169, 18)
        Me.chkFilterForCurrentContextOnlySavedViews.TabIndex = 27
        Me.chkFilterForCurrentContextOnlySavedViews.Text = "Filter for Current Context Only"
        '
        'grpViewTypeList
        '
        Me.grpViewTypeList.BackColor = System.Drawing.Color.Transparent
        Me.grpViewTypeList.BindableValue = Nothing
        Me.grpViewTypeList.Controls.Add(Me.optViewSettingsSharedList)
        Me.grpViewTypeList.Controls.Add(Me.optViewSettingsMyList)
        Me.grpViewTypeList.Location = New System.Drawing.Point(6, 6)
        Me.grpViewTypeList.Name = "grpViewTypeList"
        Me.grpViewTypeList.Size = New System.Drawing.Size(250, 42)
        Me.grpViewTypeList.TabIndex = 20
        Me.grpViewTypeList.Text = "View Setting Type"
        '
        'optViewSettingsSharedList
        '
        Me.optViewSettingsSharedList.AutoSize = True
        Me.optViewSettingsSharedList.Location = New System.Drawing.Point(118, 16)
        Me.optViewSettingsSharedList.Name = "optViewSettingsSharedList"
        Me.optViewSettingsSharedList.Size = New System.Drawing.Size(118, 18)
        Me.optViewSettingsSharedList.TabIndex = 1
        Me.optViewSettingsSharedList.Text = "Shared Saved Views"
        '
        'optViewSettingsMyList
        '
        Me.optViewSettingsMyList.AutoSize = True
        Me.optViewSettingsMyList.Checked = True
        Me.optViewSettingsMyList.Location = New System.Drawing.Point(12, 16)
        Me.optViewSettingsMyList.Name = "optViewSettingsMyList"
        Me.optViewSettingsMyList.Size = New System.Drawing.Size(98, 18)
        Me.optViewSettingsMyList.TabIndex = 0
        Me.optViewSettingsMyList.TabStop = True
        Me.optViewSettingsMyList.Text = "My Saved Views"
        '
        'chkLoadSaveConditionalFormatting
        '
        Me.chkLoadSaveConditionalFormatting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLoadSaveConditionalFormatting.Checked = True
        Me.chkLoadSaveConditionalFormatting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSaveConditionalFormatting.Location = New System.Drawing.Point(796, 438)
        Me.chkLoadSaveConditionalFormatting.Name = "chkLoadSaveConditionalFormatting"
        Me.chkLoadSaveConditionalFormatting.Size = New System.Drawing.Size(58, 28)
        Me.chkLoadSaveConditionalFormatting.TabIndex = 25
        Me.chkLoadSaveConditionalFormatting.Text = "Replace Format"
        '
        'chkLoadSaveFilter
        '
        Me.chkLoadSaveFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLoadSaveFilter.Checked = True
        Me.chkLoadSaveFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSaveFilter.Location = New System.Drawing.Point(597, 439)
        Me.chkLoadSaveFilter.Name = "chkLoadSaveFilter"
        Me.chkLoadSaveFilter.Size = New System.Drawing.Size(58, 28)
        Me.chkLoadSaveFilter.TabIndex = 22
        Me.chkLoadSaveFilter.Text = "Replace Filter"
        '
        'chkLoadSaveCriteria
        '
        Me.chkLoadSaveCriteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLoadSaveCriteria.Checked = True
        Me.chkLoadSaveCriteria.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSaveCriteria.Location = New System.Drawing.Point(661, 438)
        Me.chkLoadSaveCriteria.Name = "chkLoadSaveCriteria"
        Me.chkLoadSaveCriteria.Size = New System.Drawing.Size(65, 28)
        Me.chkLoadSaveCriteria.TabIndex = 23
        Me.chkLoadSaveCriteria.Text = "Replace Criteria"
        '
        'chkLoadSaveSortOrder
        '
        Me.chkLoadSaveSortOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLoadSaveSortOrder.Checked = True
        Me.chkLoadSaveSortOrder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSaveSortOrder.Location = New System.Drawing.Point(732, 439)
        Me.chkLoadSaveSortOrder.Name = "chkLoadSaveSortOrder"
        Me.chkLoadSaveSortOrder.Size = New System.Drawing.Size(58, 28)
        Me.chkLoadSaveSortOrder.TabIndex = 24
        Me.chkLoadSaveSortOrder.Text = "Replace Sort"
        '
        'chkLoadSaveColumnSelection
        '
        Me.chkLoadSaveColumnSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLoadSaveColumnSelection.Checked = True
        Me.chkLoadSaveColumnSelection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSaveColumnSelection.Location = New System.Drawing.Point(526, 439)
        Me.chkLoadSaveColumnSelection.Name = "chkLoadSaveColumnSelection"
        Me.chkLoadSaveColumnSelection.Size = New System.Drawing.Size(65, 28)
        Me.chkLoadSaveColumnSelection.TabIndex = 21
        Me.chkLoadSaveColumnSelection.Text = "Replace Columns"
        '
        'grdSavedViews
        '
        Me.grdSavedViews.AllowEdit = False
        Me.grdSavedViews.AllowListDragDrop = False
        Me.grdSavedViews.AllowMultiSelect = False
        Me.grdSavedViews.AllowSelectAll = False
        Me.grdSavedViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSavedViews.BackColor = System.Drawing.Color.Transparent
        Me.grdSavedViews.BulkUpdatesCommand.IsEnabled = False
        Me.grdSavedViews.BulkUpdatesCommand.IsVisible = False
        Me.grdSavedViews.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSavedViews.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSavedViews.ExportToExcelCommand.IsEnabled = False
        Me.grdSavedViews.ExportToExcelCommand.IsVisible = False
        Me.grdSavedViews.Location = New System.Drawing.Point(6, 54)
        Me.grdSavedViews.Name = "grdSavedViews"
        Me.grdSavedViews.NewRecordCommand.IsEnabled = False
        Me.grdSavedViews.NewRecordCommand.IsVisible = False
        Me.grdSavedViews.Size = New System.Drawing.Size(844, 415)
        Me.grdSavedViews.SizeColumnstoFitGrid = True
        Me.grdSavedViews.TabIndex = 18
        Me.grdSavedViews.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSavedViews.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSavedViews.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdSavedViews.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSavedViews.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSavedViews.ViewSettingsCommand.IsEnabled = False
        Me.grdSavedViews.ViewSettingsCommand.IsVisible = False
        Me.grdSavedViews.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'pagDefaultViews
        '
        Me.pagDefaultViews.Controls.Add(Me.UserToFilterForDefaultViewFensalixTooltip)
        Me.pagDefaultViews.Controls.Add(Me.chkFilterForCurrentContextOnlyDefaultViews)
        Me.pagDefaultViews.Controls.Add(Me.FensalixTooltip2)
        Me.pagDefaultViews.Controls.Add(Me.lblUserToFilterFor)
        Me.pagDefaultViews.Controls.Add(Me.cboSelectedUserID)
        Me.pagDefaultViews.Controls.Add(Me.lblDefaultViewsPermission)
        Me.pagDefaultViews.Controls.Add(Me.grdDefaultViews)
        Me.pagDefaultViews.Location = New System.Drawing.Point(1, 21)
        Me.pagDefaultViews.Name = "pagDefaultViews"
        Me.pagDefaultViews.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDefaultViews.Size = New System.Drawing.Size(856, 472)
        Me.pagDefaultViews.TabStop = True
        Me.pagDefaultViews.Text = "Default Views"
        '
        'UserToFilterForDefaultViewFensalixTooltip
        '
        Me.UserToFilterForDefaultViewFensalixTooltip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserToFilterForDefaultViewFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.UserToFilterForDefaultViewFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UserToFilterForDefaultViewFensalixTooltip.Location = New System.Drawing.Point(830, 58)
        Me.UserToFilterForDefaultViewFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.UserToFilterForDefaultViewFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.UserToFilterForDefaultViewFensalixTooltip.Name = "UserToFilterForDefaultViewFensalixTooltip"
        Me.UserToFilterForDefaultViewFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.UserToFilterForDefaultViewFensalixTooltip.TabIndex = 29
        Me.UserToFilterForDefaultViewFensalixTooltip.Tooltip = "<-- The first View shown in this list will be the default view for the selected ""U" & _
            "ser to Filter for""."
        '
        'chkFilterForCurrentContextOnlyDefaultViews
        '
        Me.chkFilterForCurrentContextOnlyDefaultViews.AutoSize = True
        Me.chkFilterForCurrentContextOnlyDefaultViews.Checked = True
        Me.chkFilterForCurrentContextOnlyDefaultViews.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilterForCurrentContextOnlyDefaultViews.Location = New System.Drawing.Point(378, 11)
        Me.chkFilterForCurrentContextOnlyDefaultViews.Name = "chkFilterForCurrentContextOnlyDefaultViews"
        Me.chkFilterForCurrentContextOnlyDefaultViews.Size = New System.Drawing.Size(169, 18)
        Me.chkFilterForCurrentContextOnlyDefaultViews.TabIndex = 28
        Me.chkFilterForCurrentContextOnlyDefaultViews.Text = "Filter for Current Context Only"
        '
        'FensalixTooltip2
        '
        Me.FensalixTooltip2.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip2.Location = New System.Drawing.Point(338, 11)
        Me.FensalixTooltip2.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.Name = "FensalixTooltip2"
        Me.FensalixTooltip2.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.TabIndex = 11
        Me.FensalixTooltip2.Tooltip = "The View grids below will filter to show the views this user will have access to."
        '
        'lblUserToFilterFor
        '
        Me.lblUserToFilterFor.AutoSize = True
        Me.lblUserToFilterFor.Location = New System.Drawing.Point(6, 12)
        Me.lblUserToFilterFor.Name = "lblUserToFilterFor"
        Me.lblUserToFilterFor.Size = New System.Drawing.Size(90, 13)
        Me.lblUserToFilterFor.TabIndex = 10
        Me.lblUserToFilterFor.Text = "User to Filter for:"
        '
        'cboSelectedUserID
        '
        Me.cboSelectedUserID.AcceptsReturn = True
        Me.cboSelectedUserID.AcceptsTab = True
        Me.cboSelectedUserID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Combo
        Me.cboSelectedUserID.Location = New System.Drawing.Point(116, 8)
        Me.cboSelectedUserID.Name = "cboSelectedUserID"
        Me.cboSelectedUserID.Size = New System.Drawing.Size(218, 21)
        Me.cboSelectedUserID.TabIndex = 9
        '
        'lblDefaultViewsPermission
        '
        Me.lblDefaultViewsPermission.AutoEllipsis = True
        Me.lblDefaultViewsPermission.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultViewsPermission.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblDefaultViewsPermission.Location = New System.Drawing.Point(6, 35)
        Me.lblDefaultViewsPermission.Name = "lblDefaultViewsPermission"
        Me.lblDefaultViewsPermission.Size = New System.Drawing.Size(481, 35)
        Me.lblDefaultViewsPermission.TabIndex = 8
        Me.lblDefaultViewsPermission.Text = "NOTE: You don't have access to Default Views (ManageDefaultViews permission)"
        Me.lblDefaultViewsPermission.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdDefaultViews
        '
        Me.grdDefaultViews.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdDefaultViews.AllowEdit = False
        Me.grdDefaultViews.AllowListDragDrop = False
        Me.grdDefaultViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDefaultViews.BackColor = System.Drawing.Color.Transparent
        Me.grdDefaultViews.BulkUpdatesCommand.IsEnabled = False
        Me.grdDefaultViews.BulkUpdatesCommand.IsVisible = False
        Me.grdDefaultViews.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdDefaultViews.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdDefaultViews.Location = New System.Drawing.Point(6, 35)
        Me.grdDefaultViews.Name = "grdDefaultViews"
        Me.grdDefaultViews.NewRecordCommand.DataEntryFormName = ""
        Me.grdDefaultViews.Size = New System.Drawing.Size(818, 431)
        Me.grdDefaultViews.SizeColumnstoFitGrid = True
        Me.grdDefaultViews.TabIndex = 2
        Me.grdDefaultViews.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdDefaultViews.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowFiltering = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdDefaultViews.ViewSettingsCommand.AllowSorting = False
        Me.grdDefaultViews.ViewSettingsCommand.IsEnabled = False
        Me.grdDefaultViews.ViewSettingsCommand.IsVisible = False
        Me.grdDefaultViews.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'pagInfo
        '
        Me.pagInfo.Controls.Add(Me.InfoTableLayoutPanel)
        Me.pagInfo.Location = New System.Drawing.Point(1, 25)
        Me.pagInfo.Name = "pagInfo"
        Me.pagInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.pagInfo.Size = New System.Drawing.Size(870, 502)
        Me.pagInfo.TabStop = True
        Me.pagInfo.Text = "Info"
        '
        'InfoTableLayoutPanel
        '
        Me.InfoTableLayoutPanel.ColumnCount = 1
        Me.InfoTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfoTableLayoutPanel.Controls.Add(Me.pnlFiltering, 0, 2)
        Me.InfoTableLayoutPanel.Controls.Add(Me.pnlReport, 0, 1)
        Me.InfoTableLayoutPanel.Controls.Add(Me.pnlDataSource, 0, 0)
        Me.InfoTableLayoutPanel.Controls.Add(Me.pnlInfo, 0, 3)
        Me.InfoTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoTableLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.InfoTableLayoutPanel.Name = "InfoTableLayoutPanel"
        Me.InfoTableLayoutPanel.RowCount = 4
        Me.InfoTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.InfoTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.InfoTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.InfoTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.InfoTableLayoutPanel.Size = New System.Drawing.Size(864, 496)
        Me.InfoTableLayoutPanel.TabIndex = 18
        '
        'pnlFiltering
        '
        Me.pnlFiltering.Controls.Add(Me.Label8)
        Me.pnlFiltering.Controls.Add(Me.txtInfoFiltering)
        Me.pnlFiltering.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiltering.Location = New System.Drawing.Point(3, 226)
        Me.pnlFiltering.Name = "pnlFiltering"
        Me.pnlFiltering.Size = New System.Drawing.Size(858, 93)
        Me.pnlFiltering.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "System Data Filtering:"
        '
        'txtInfoFiltering
        '
        Me.txtInfoFiltering.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfoFiltering.Location = New System.Drawing.Point(0, 17)
        Me.txtInfoFiltering.Multiline = True
        Me.txtInfoFiltering.Name = "txtInfoFiltering"
        Me.txtInfoFiltering.ReadOnly = True
        Me.txtInfoFiltering.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoFiltering.Size = New System.Drawing.Size(856, 73)
        Me.txtInfoFiltering.TabIndex = 11
        '
        'pnlReport
        '
        Me.pnlReport.Controls.Add(Me.Label5)
        Me.pnlReport.Controls.Add(Me.txtInfoReport)
        Me.pnlReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReport.Location = New System.Drawing.Point(3, 127)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(858, 93)
        Me.pnlReport.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Report Description:"
        '
        'txtInfoReport
        '
        Me.txtInfoReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfoReport.Location = New System.Drawing.Point(0, 16)
        Me.txtInfoReport.Multiline = True
        Me.txtInfoReport.Name = "txtInfoReport"
        Me.txtInfoReport.ReadOnly = True
        Me.txtInfoReport.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoReport.Size = New System.Drawing.Size(856, 70)
        Me.txtInfoReport.TabIndex = 12
        '
        'pnlDataSource
        '
        Me.pnlDataSource.Controls.Add(Me.btnCopySQL)
        Me.pnlDataSource.Controls.Add(Me.Label7)
        Me.pnlDataSource.Controls.Add(Me.FensalixHelpButton1)
        Me.pnlDataSource.Controls.Add(Me.txtInfoDataSource)
        Me.pnlDataSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDataSource.Location = New System.Drawing.Point(3, 3)
        Me.pnlDataSource.Name = "pnlDataSource"
        Me.pnlDataSource.Size = New System.Drawing.Size(858, 118)
        Me.pnlDataSource.TabIndex = 0
        '
        'btnCopySQL
        '
        Me.btnCopySQL.Location = New System.Drawing.Point(681, 0)
        Me.btnCopySQL.Name = "btnCopySQL"
        Me.btnCopySQL.Size = New System.Drawing.Size(101, 28)
        Me.btnCopySQL.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCopySQL.TabIndex = 1003
        Me.btnCopySQL.Text = "Copy SQL"
        Me.btnCopySQL.ToolTipText = "Copy SQL from grid to Clipboard"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Data Source Description:"
        '
        'FensalixHelpButton1
        '
        Me.FensalixHelpButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixHelpButton1.Location = New System.Drawing.Point(788, 0)
        Me.FensalixHelpButton1.MaximumSize = New System.Drawing.Size(100, 28)
        Me.FensalixHelpButton1.Name = "FensalixHelpButton1"
        Me.FensalixHelpButton1.Size = New System.Drawing.Size(70, 28)
        Me.FensalixHelpButton1.TabIndex = 12
        Me.FensalixHelpButton1.ToolTipText = "Open Help for this Data Source..."
        '
        'txtInfoDataSource
        '
        Me.txtInfoDataSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfoDataSource.Location = New System.Drawing.Point(0, 30)
        Me.txtInfoDataSource.Multiline = True
        Me.txtInfoDataSource.Name = "txtInfoDataSource"
        Me.txtInfoDataSource.ReadOnly = True
        Me.txtInfoDataSource.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoDataSource.Size = New System.Drawing.Size(856, 85)
        Me.txtInfoDataSource.TabIndex = 10
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.Label6)
        Me.pnlInfo.Controls.Add(Me.grdViewUsage)
        Me.pnlInfo.Controls.Add(Me.FensalixTooltip1)
        Me.pnlInfo.Controls.Add(Me.txtCurrentContext)
        Me.pnlInfo.Controls.Add(Me.lblCurrentContext)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfo.Location = New System.Drawing.Point(3, 325)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(858, 168)
        Me.pnlInfo.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "View Usage:"
        '
        'grdViewUsage
        '
        Me.grdViewUsage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdViewUsage.BackColor = System.Drawing.Color.Transparent
        Me.grdViewUsage.BulkUpdatesCommand.IsEnabled = False
        Me.grdViewUsage.BulkUpdatesCommand.IsVisible = False
        Me.grdViewUsage.DeleteCommand.IsEnabled = False
        Me.grdViewUsage.DeleteCommand.IsVisible = False
        Me.grdViewUsage.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdViewUsage.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdViewUsage.Location = New System.Drawing.Point(0, 19)
        Me.grdViewUsage.Name = "grdViewUsage"
        Me.grdViewUsage.NewRecordCommand.IsEnabled = False
        Me.grdViewUsage.NewRecordCommand.IsVisible = False
        Me.grdViewUsage.ShowButtonsPanel = False
        Me.grdViewUsage.Size = New System.Drawing.Size(490, 106)
        Me.grdViewUsage.SizeColumnstoFitGrid = True
        Me.grdViewUsage.TabIndex = 15
        Me.grdViewUsage.ViewDetailsCommand.IsEnabled = False
        Me.grdViewUsage.ViewDetailsCommand.IsVisible = False
        Me.grdViewUsage.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdViewUsage.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdViewUsage.ViewSettingsCommand.IsEnabled = False
        Me.grdViewUsage.ViewSettingsCommand.IsVisible = False
        Me.grdViewUsage.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(66, 2)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 17
        Me.FensalixTooltip1.Tooltip = "Lists what other parts of the system are using this saved Data View."
        '
        'txtCurrentContext
        '
        Me.txtCurrentContext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentContext.Location = New System.Drawing.Point(0, 144)
        Me.txtCurrentContext.Name = "txtCurrentContext"
        Me.txtCurrentContext.ReadOnly = True
        Me.txtCurrentContext.Size = New System.Drawing.Size(490, 21)
        Me.txtCurrentContext.TabIndex = 14
        '
        'lblCurrentContext
        '
        Me.lblCurrentContext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentContext.AutoSize = True
        Me.lblCurrentContext.Location = New System.Drawing.Point(0, 128)
        Me.lblCurrentContext.Name = "lblCurrentContext"
        Me.lblCurrentContext.Size = New System.Drawing.Size(90, 13)
        Me.lblCurrentContext.TabIndex = 13
        Me.lblCurrentContext.Text = "Current Context:"
        '
        'FensalixTooltipOKInfo
        '
        Me.FensalixTooltipOKInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltipOKInfo.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipOKInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipOKInfo.Location = New System.Drawing.Point(664, 549)
        Me.FensalixTooltipOKInfo.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipOKInfo.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipOKInfo.Name = "FensalixTooltipOKInfo"
        Me.FensalixTooltipOKInfo.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipOKInfo.TabIndex = 1002
        Me.FensalixTooltipOKInfo.Tooltip = "Users need the ""SharedSavedViews, Add"" permission to be able to save a view as ""S" & _
            "hared""."
        '
        'FensalixField1
        '
        Me.FensalixField1.ColumnNameForBinding = "FieldLayoutID"
        Me.FensalixField1.CustomDataControlTooltipTextShowIcon = True
        Me.FensalixField1.IsEditableOverride = True
        Me.FensalixField1.LabelWidth = 125
        Me.FensalixField1.Location = New System.Drawing.Point(14, 13)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(284, 24)
        Me.FensalixField1.TabIndex = 30
        Me.FensalixField1.Tag = ""
        '
        'grpDetailsFormLayout
        '
        Me.grpDetailsFormLayout.BackColor = System.Drawing.Color.Transparent
        Me.grpDetailsFormLayout.BindableValue = Nothing
        Me.grpDetailsFormLayout.Controls.Add(Me.FensalixField1)
        Me.grpDetailsFormLayout.Location = New System.Drawing.Point(331, 0)
        Me.grpDetailsFormLayout.Name = "grpDetailsFormLayout"
        Me.grpDetailsFormLayout.Size = New System.Drawing.Size(304, 41)
        Me.grpDetailsFormLayout.TabIndex = 31
        Me.grpDetailsFormLayout.Text = "Details Form Layout"
        '
        'FENSALIXDataViewSettings
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(884, 581)
        Me.Controls.Add(Me.FensalixTooltipOKInfo)
        Me.Controls.Add(Me.TabControl)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(650, 500)
        Me.Name = "FENSALIXDataViewSettings"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXDataViewSetingsNew"
        Me.Controls.SetChildIndex(Me.TabControl, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltipOKInfo, 0)
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.pagColumnSelection.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pagFilter.ResumeLayout(False)
        Me.pnlFilterPanel.ResumeLayout(False)
        CType(Me.GridFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilterAdvancedPanel.ResumeLayout(False)
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSource.ResumeLayout(False)
        Me.pagSortOrder.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.pagConditionalFormatting.ResumeLayout(False)
        Me.pagViewSettingDetails.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.grpSavedViewOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSavedViewOptions.ResumeLayout(False)
        CType(Me.grpViewType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpViewType.ResumeLayout(False)
        Me.PermissionsTableLayoutPanel.ResumeLayout(False)
        Me.pnlAvailablePermissions.ResumeLayout(False)
        Me.pnlAvailablePermissions.PerformLayout()
        Me.pnlViewPermissions.ResumeLayout(False)
        Me.pnlViewPermissions.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grpAvailability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAvailability.ResumeLayout(False)
        CType(Me.grpDefaultView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultView.ResumeLayout(False)
        CType(Me.grpSavedViewIncludes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSavedViewIncludes.ResumeLayout(False)
        Me.pagViews.ResumeLayout(False)
        CType(Me.tabViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabViews.ResumeLayout(False)
        Me.pagSavedViews.ResumeLayout(False)
        CType(Me.grpViewTypeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpViewTypeList.ResumeLayout(False)
        Me.pagDefaultViews.ResumeLayout(False)
        Me.pagDefaultViews.PerformLayout()
        Me.pagInfo.ResumeLayout(False)
        Me.InfoTableLayoutPanel.ResumeLayout(False)
        Me.pnlFiltering.ResumeLayout(False)
        Me.pnlFiltering.PerformLayout()
        Me.pnlReport.ResumeLayout(False)
        Me.pnlReport.PerformLayout()
        Me.pnlDataSource.ResumeLayout(False)
        Me.pnlDataSource.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        CType(Me.grpDetailsFormLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetailsFormLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
