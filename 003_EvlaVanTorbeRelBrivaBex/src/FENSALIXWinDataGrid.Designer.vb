Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SortAscending2 = New Janus.Windows.UI.CommandBars.UICommand("SortAscending")
        Me.SortDescending2 = New Janus.Windows.UI.CommandBars.UICommand("SortDescending")
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelSearch = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelSearchContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlSearchBox = New System.Windows.Forms.Panel()
        Me.pnlSearchButtons = New System.Windows.Forms.Panel()
        Me.btnStartSearch = New Janus.Windows.EditControls.UIButton()
        Me.btnSearchClose = New Janus.Windows.EditControls.UIButton()
        Me.uiPanelMain = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelGrid = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelGridContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.uiPanelButtons = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelButtonsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBulkUpdates = New FENSALIXCommandButton()
        Me.DataViewPickerControl = New FENSALIXDataViewPickerControl()
        Me.btnDelete = New FENSALIXCommandButton()
        Me.CustomButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNew = New FENSALIXCommandButton()
        Me.DataLoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.DataLoadTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelSearch.SuspendLayout()
        Me.uiPanelSearchContainer.SuspendLayout()
        Me.pnlSearchButtons.SuspendLayout()
        CType(Me.uiPanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelMain.SuspendLayout()
        CType(Me.uiPanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelGrid.SuspendLayout()
        Me.uiPanelGridContainer.SuspendLayout()
        Me.pnlLoadingData.SuspendLayout()
        CType(Me.uiPanelButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelButtons.SuspendLayout()
        Me.uiPanelButtonsContainer.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SortAscending2
        '
        Me.SortAscending2.Key = "SortAscending"
        Me.SortAscending2.Name = "SortAscending2"
        '
        'SortDescending2
        '
        Me.SortDescending2.Key = "SortDescending"
        Me.SortDescending2.Name = "SortDescending2"
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.AllowPanelDrag = False
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.DefaultPanelSettings.BorderCaptionColor = System.Drawing.Color.White
        Me.UiPanelManager1.DefaultPanelSettings.BorderPanelColor = System.Drawing.Color.White
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.SplitterSize = 0
        Me.uiPanelSearch.Id = New System.Guid("f937018c-f039-405c-a191-8b9ae0b55c28")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelSearch)
        Me.uiPanelMain.Id = New System.Guid("48930b75-347c-404b-97ad-c413be389338")
        Me.uiPanelMain.StaticGroup = True
        Me.uiPanelGrid.Id = New System.Guid("a33e38ee-cb82-48bb-a9a7-140a926dd7e2")
        Me.uiPanelMain.Panels.Add(Me.uiPanelGrid)
        Me.uiPanelButtons.Id = New System.Guid("18edaddc-7f74-4822-a995-d3598bec5c04")
        Me.uiPanelMain.Panels.Add(Me.uiPanelButtons)
        Me.UiPanelManager1.Panels.Add(Me.uiPanelMain)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("f937018c-f039-405c-a191-8b9ae0b55c28"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(765, 43), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("48930b75-347c-404b-97ad-c413be389338"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Fill, True, New System.Drawing.Size(765, 396), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a33e38ee-cb82-48bb-a9a7-140a926dd7e2"), New System.Guid("48930b75-347c-404b-97ad-c413be389338"), 351, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("18edaddc-7f74-4822-a995-d3598bec5c04"), New System.Guid("48930b75-347c-404b-97ad-c413be389338"), 45, True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("d0eb8fed-0ca7-448f-bda9-892bec934fb2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("b7cd2138-3388-4b2e-bd63-9d76d4f7e941"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("de1ba191-9892-41e4-afb3-18fbb9a02f8f"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3bc65a55-6ad8-4c47-b5ed-1dd3e62a42c7"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f937018c-f039-405c-a191-8b9ae0b55c28"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5676945c-acee-45d0-b1cd-4b964e227ea9"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("48930b75-347c-404b-97ad-c413be389338"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a33e38ee-cb82-48bb-a9a7-140a926dd7e2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("18edaddc-7f74-4822-a995-d3598bec5c04"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelSearch
        '
        Me.uiPanelSearch.AllowResize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelSearch.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSearch.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSearch.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSearch.Closed = True
        Me.uiPanelSearch.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.uiPanelSearch.InnerContainer = Me.uiPanelSearchContainer
        Me.uiPanelSearch.InnerContainerFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.uiPanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelSearch.MaximumSize = New System.Drawing.Size(-1, 200)
        Me.uiPanelSearch.Name = "uiPanelSearch"
        Me.uiPanelSearch.Size = New System.Drawing.Size(765, 43)
        Me.uiPanelSearch.TabIndex = 0
        Me.uiPanelSearch.Text = "Search/Find"
        '
        'uiPanelSearchContainer
        '
        Me.uiPanelSearchContainer.Controls.Add(Me.pnlSearchBox)
        Me.uiPanelSearchContainer.Controls.Add(Me.pnlSearchButtons)
        Me.uiPanelSearchContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelSearchContainer.Name = "uiPanelSearchContainer"
        Me.uiPanelSearchContainer.Size = New System.Drawing.Size(765, 43)
        Me.uiPanelSearchContainer.TabIndex = 0
        Me.uiPanelSearchContainer.TabStop = False
        '
        'pnlSearchBox
        '
        Me.pnlSearchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchBox.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchBox.Name = "pnlSearchBox"
        Me.pnlSearchBox.Size = New System.Drawing.Size(699, 43)
        Me.pnlSearchBox.TabIndex = 0
        '
        'pnlSearchButtons
        '
        Me.pnlSearchButtons.Controls.Add(Me.btnStartSearch)
        Me.pnlSearchButtons.Controls.Add(Me.btnSearchClose)
        Me.pnlSearchButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSearchButtons.Location = New System.Drawing.Point(699, 0)
        Me.pnlSearchButtons.Name = "pnlSearchButtons"
        Me.pnlSearchButtons.Size = New System.Drawing.Size(66, 43)
        Me.pnlSearchButtons.TabIndex = 1
        '
        'btnStartSearch
        '
        Me.btnStartSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartSearch.Location = New System.Drawing.Point(3, 1)
        Me.btnStartSearch.Name = "btnStartSearch"
        Me.btnStartSearch.Size = New System.Drawing.Size(33, 21)
        Me.btnStartSearch.TabIndex = 0
        '
        'btnSearchClose
        '
        Me.btnSearchClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchClose.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnSearchClose.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnSearchClose.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.btnSearchClose.Location = New System.Drawing.Point(39, 1)
        Me.btnSearchClose.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSearchClose.Name = "btnSearchClose"
        Me.btnSearchClose.ShowFocusRectangle = False
        Me.btnSearchClose.Size = New System.Drawing.Size(24, 21)
        Me.btnSearchClose.TabIndex = 1
        Me.btnSearchClose.ToolTipText = "Collapse find panel"
        '
        'uiPanelMain
        '
        Me.uiPanelMain.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelMain.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelMain.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelMain.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelMain.Name = "uiPanelMain"
        Me.uiPanelMain.Size = New System.Drawing.Size(765, 396)
        Me.uiPanelMain.SplitterSize = 0
        Me.uiPanelMain.TabIndex = 4
        '
        'uiPanelGrid
        '
        Me.uiPanelGrid.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGrid.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGrid.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGrid.InnerContainer = Me.uiPanelGridContainer
        Me.uiPanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGrid.Name = "uiPanelGrid"
        Me.uiPanelGrid.Size = New System.Drawing.Size(765, 351)
        Me.uiPanelGrid.TabIndex = 4
        '
        'uiPanelGridContainer
        '
        Me.uiPanelGridContainer.Controls.Add(Me.pnlLoadingData)
        Me.uiPanelGridContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGridContainer.Name = "uiPanelGridContainer"
        Me.uiPanelGridContainer.Size = New System.Drawing.Size(765, 351)
        Me.uiPanelGridContainer.TabIndex = 0
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Enabled = False
        Me.pnlLoadingData.Location = New System.Drawing.Point(221, 98)
        Me.pnlLoadingData.Name = "pnlLoadingData"
        Me.pnlLoadingData.Size = New System.Drawing.Size(322, 155)
        Me.pnlLoadingData.TabIndex = 1
        Me.pnlLoadingData.Visible = False
        '
        'lblLoadingDataHeading
        '
        Me.lblLoadingDataHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingDataHeading.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblLoadingDataHeading.Enabled = False
        Me.lblLoadingDataHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingDataHeading.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingDataHeading.Location = New System.Drawing.Point(20, 16)
        Me.lblLoadingDataHeading.Name = "lblLoadingDataHeading"
        Me.lblLoadingDataHeading.Size = New System.Drawing.Size(280, 28)
        Me.lblLoadingDataHeading.TabIndex = 0
        Me.lblLoadingDataHeading.Text = " Loading  Data  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Enabled = False
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 118)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarLoadingData.TabIndex = 2
        '
        'lblLoadingData
        '
        Me.lblLoadingData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingData.Enabled = False
        Me.lblLoadingData.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingData.Location = New System.Drawing.Point(21, 48)
        Me.lblLoadingData.Name = "lblLoadingData"
        Me.lblLoadingData.Size = New System.Drawing.Size(279, 66)
        Me.lblLoadingData.TabIndex = 1
        Me.lblLoadingData.Text = "Data is now being loaded"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uiPanelButtons
        '
        Me.uiPanelButtons.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelButtons.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelButtons.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelButtons.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelButtons.InnerContainer = Me.uiPanelButtonsContainer
        Me.uiPanelButtons.Location = New System.Drawing.Point(0, 351)
        Me.uiPanelButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.uiPanelButtons.MaximumSize = New System.Drawing.Size(9999, 45)
        Me.uiPanelButtons.MinimumSize = New System.Drawing.Size(0, 45)
        Me.uiPanelButtons.Name = "uiPanelButtons"
        Me.uiPanelButtons.Size = New System.Drawing.Size(765, 45)
        Me.uiPanelButtons.TabIndex = 4
        '
        'uiPanelButtonsContainer
        '
        Me.uiPanelButtonsContainer.Controls.Add(Me.TableLayoutPanel1)
        Me.uiPanelButtonsContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelButtonsContainer.Name = "uiPanelButtonsContainer"
        Me.uiPanelButtonsContainer.Size = New System.Drawing.Size(765, 45)
        Me.uiPanelButtonsContainer.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnBulkUpdates, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DataViewPickerControl, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CustomButtonsPanel, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNew, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(1, 10, 0, 2)
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(765, 45)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'btnBulkUpdates
        '
        Me.btnBulkUpdates.Location = New System.Drawing.Point(405, 10)
        Me.btnBulkUpdates.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.btnBulkUpdates.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnBulkUpdates.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnBulkUpdates.Name = "btnBulkUpdates"
        Me.btnBulkUpdates.Size = New System.Drawing.Size(40, 32)
        Me.btnBulkUpdates.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnBulkUpdates.TabIndex = 3
        Me.btnBulkUpdates.TextIsHidden = True
        Me.btnBulkUpdates.ToolTipText = "Open Bulk Update screen"
        '
        'DataViewPickerControl
        '
        Me.DataViewPickerControl.BackColor = System.Drawing.Color.Transparent
        Me.DataViewPickerControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataViewPickerControl.Location = New System.Drawing.Point(205, 10)
        Me.DataViewPickerControl.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.DataViewPickerControl.Name = "DataViewPickerControl"
        Me.DataViewPickerControl.SelectingViewsIsEnabled = True
        Me.DataViewPickerControl.Size = New System.Drawing.Size(194, 32)
        Me.DataViewPickerControl.TabIndex = 2
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(103, 10)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(96, 32)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.ToolTipText = "Delete Record(s)"
        '
        'CustomButtonsPanel
        '
        Me.CustomButtonsPanel.AutoSize = True
        Me.CustomButtonsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CustomButtonsPanel.BackColor = System.Drawing.Color.Transparent
        Me.CustomButtonsPanel.Location = New System.Drawing.Point(451, 10)
        Me.CustomButtonsPanel.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.CustomButtonsPanel.Name = "CustomButtonsPanel"
        Me.CustomButtonsPanel.Size = New System.Drawing.Size(0, 0)
        Me.CustomButtonsPanel.TabIndex = 4
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(1, 10)
        Me.btnNew.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.btnNew.Size = New System.Drawing.Size(96, 32)
        Me.btnNew.TabIndex = 0
        Me.btnNew.ToolTipText = "Add New Record"
        '
        'DataLoadWorker
        '
        Me.DataLoadWorker.WorkerSupportsCancellation = True
        '
        'FENSALIXWinDataGrid
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.uiPanelMain)
        Me.Controls.Add(Me.uiPanelSearch)
        Me.Name = "FENSALIXWinDataGrid"
        Me.Size = New System.Drawing.Size(765, 396)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelSearch.ResumeLayout(False)
        Me.uiPanelSearchContainer.ResumeLayout(False)
        Me.pnlSearchButtons.ResumeLayout(False)
        CType(Me.uiPanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelMain.ResumeLayout(False)
        CType(Me.uiPanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelGrid.ResumeLayout(False)
        Me.uiPanelGridContainer.ResumeLayout(False)
        Me.pnlLoadingData.ResumeLayout(False)
        CType(Me.uiPanelButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelButtons.ResumeLayout(False)
        Me.uiPanelButtonsContainer.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DataLoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents DataLoadTimer As System.Windows.Forms.Timer
    Friend WithEvents CustomButtonsPanel As System.Windows.Forms.FlowLayoutPanel
End Class
