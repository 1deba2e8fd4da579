<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportViewer
    Inherits CCCbaseForm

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
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelCriteria = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCriteriaContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlCriteria = New System.Windows.Forms.SplitContainer()
        Me.lblNotifyReqCriteria = New System.Windows.Forms.Label()
        Me.imgWarning = New System.Windows.Forms.PictureBox()
        Me.FensalixCriteriaPanel1 = New EvlaVan.TorbeRel.BrivaBex.CCCCriteriaPanel()
        Me.pnlMain = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.pnlMainContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FensalixReportToolTipDisplay1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXReportToolTipDisplay()
        Me.btnBack = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkCollapsibleHeadings = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.lblOnlineOfflineData = New System.Windows.Forms.Label()
        Me.tabFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagPaper = New Janus.Windows.UI.Tab.UITabPage()
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.pagGrid = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCriteria.SuspendLayout()
        Me.uiPanelCriteriaContainer.SuspendLayout()
        CType(Me.pnlCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCriteria.Panel1.SuspendLayout()
        Me.pnlCriteria.Panel2.SuspendLayout()
        Me.pnlCriteria.SuspendLayout()
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMainContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tabFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFormat.SuspendLayout()
        Me.pagPaper.SuspendLayout()
        Me.pagGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.AllowAutoHideAnimation = False
        Me.UiPanelManager1.AllowPanelDrag = False
        Me.UiPanelManager1.AllowPanelDrop = False
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.DefaultPanelSettings.ActiveCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.BorderPanelColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UiPanelManager1.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.HideBrowserWindowCaption
        Me.UiPanelManager1.DefaultPanelSettings.CaptionFormatStyle.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.UiPanelManager1.DefaultPanelSettings.CaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.DarkCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.ImageSize = New System.Drawing.Size(16, 16)
        Me.UiPanelManager1.DefaultPanelSettings.InfoTextFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.InnerContainerFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.LargeImageSize = New System.Drawing.Size(19, 19)
        Me.UiPanelManager1.DefaultPanelSettings.LightCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.MinimumSize = New System.Drawing.Size(40, 150)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.DisabledFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.ActiveCaption
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.HotFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColorGradient = System.Drawing.Color.Orange
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Orange
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UiPanelManager1.DockingStyleMode = Janus.Windows.UI.Dock.DockingStyleMode.Outlook
        Me.UiPanelManager1.ShowAutoHidePanelsOnClick = True
        Me.UiPanelManager1.UseThemes = False
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'uiPanelCriteria
        '
        Me.uiPanelCriteria.Id = New System.Guid("0ef2c322-084b-4926-8517-9a0039542a11")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelCriteria)
        Me.pnlMain.Id = New System.Guid("1dd10f67-6ba6-453f-9f62-0f4a8e88ff28")
        Me.pnlMain.StaticGroup = True
        Me.UiPanelManager1.Panels.Add(Me.pnlMain)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("0ef2c322-084b-4926-8517-9a0039542a11"), Janus.Windows.UI.Dock.PanelDockStyle.Right, New System.Drawing.Size(264, 617), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("1dd10f67-6ba6-453f-9f62-0f4a8e88ff28"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Left, True, New System.Drawing.Size(575, 617), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1dd10f67-6ba6-453f-9f62-0f4a8e88ff28"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("0ef2c322-084b-4926-8517-9a0039542a11"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("573942c4-aab3-4ae8-8dcb-c414ab781d9a"), New System.Drawing.Point(941, 197), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelCriteria
        '
        Me.uiPanelCriteria.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelCriteria.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelCriteria.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelCriteria.InnerContainer = Me.uiPanelCriteriaContainer
        Me.uiPanelCriteria.Location = New System.Drawing.Point(581, 6)
        Me.uiPanelCriteria.Name = "uiPanelCriteria"
        Me.uiPanelCriteria.Size = New System.Drawing.Size(264, 617)
        Me.uiPanelCriteria.TabIndex = 4
        Me.uiPanelCriteria.Text = "Criteria/View"
        '
        'uiPanelCriteriaContainer
        '
        Me.uiPanelCriteriaContainer.Controls.Add(Me.pnlCriteria)
        Me.uiPanelCriteriaContainer.Location = New System.Drawing.Point(5, 19)
        Me.uiPanelCriteriaContainer.Name = "uiPanelCriteriaContainer"
        Me.uiPanelCriteriaContainer.Size = New System.Drawing.Size(258, 597)
        Me.uiPanelCriteriaContainer.TabIndex = 0
        '
        'pnlCriteria
        '
        Me.pnlCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCriteria.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.pnlCriteria.IsSplitterFixed = True
        Me.pnlCriteria.Location = New System.Drawing.Point(0, 0)
        Me.pnlCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCriteria.Name = "pnlCriteria"
        Me.pnlCriteria.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlCriteria.Panel1
        '
        Me.pnlCriteria.Panel1.Controls.Add(Me.lblNotifyReqCriteria)
        Me.pnlCriteria.Panel1.Controls.Add(Me.imgWarning)
        Me.pnlCriteria.Panel1MinSize = 30
        '
        'pnlCriteria.Panel2
        '
        Me.pnlCriteria.Panel2.Controls.Add(Me.FensalixCriteriaPanel1)
        Me.pnlCriteria.Size = New System.Drawing.Size(258, 597)
        Me.pnlCriteria.SplitterDistance = 30
        Me.pnlCriteria.SplitterWidth = 1
        Me.pnlCriteria.TabIndex = 3
        '
        'lblNotifyReqCriteria
        '
        Me.lblNotifyReqCriteria.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNotifyReqCriteria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotifyReqCriteria.ForeColor = System.Drawing.Color.Red
        Me.lblNotifyReqCriteria.Location = New System.Drawing.Point(18, 1)
        Me.lblNotifyReqCriteria.Name = "lblNotifyReqCriteria"
        Me.lblNotifyReqCriteria.Size = New System.Drawing.Size(241, 27)
        Me.lblNotifyReqCriteria.TabIndex = 3
        Me.lblNotifyReqCriteria.Text = "Report data cannot be displayed until all" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the required criteria has been specified"
        '
        'imgWarning
        '
        Me.imgWarning.Location = New System.Drawing.Point(0, 0)
        Me.imgWarning.Margin = New System.Windows.Forms.Padding(0)
        Me.imgWarning.Name = "imgWarning"
        Me.imgWarning.Size = New System.Drawing.Size(16, 16)
        Me.imgWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgWarning.TabIndex = 2
        Me.imgWarning.TabStop = False
        '
        'FensalixCriteriaPanel1
        '
        Me.FensalixCriteriaPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixCriteriaPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixCriteriaPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixCriteriaPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FensalixCriteriaPanel1.Name = "FensalixCriteriaPanel1"
        Me.FensalixCriteriaPanel1.ShowDataViewPicker = True
        Me.FensalixCriteriaPanel1.Size = New System.Drawing.Size(258, 566)
        Me.FensalixCriteriaPanel1.TabIndex = 2
        '
        'pnlMain
        '
        Me.pnlMain.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.AllowResize = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.BorderPanel = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.pnlMain.Location = New System.Drawing.Point(6, 6)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(575, 617)
        Me.pnlMain.TabIndex = 4
        Me.pnlMain.Text = "Main"
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.Controls.Add(Me.Panel1)
        Me.pnlMainContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainContainer.Location = New System.Drawing.Point(6, 6)
        Me.pnlMainContainer.Name = "pnlMainContainer"
        Me.pnlMainContainer.Size = New System.Drawing.Size(575, 617)
        Me.pnlMainContainer.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FensalixReportToolTipDisplay1)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.ButtonsPanel)
        Me.Panel1.Controls.Add(Me.chkCollapsibleHeadings)
        Me.Panel1.Controls.Add(Me.lblOnlineOfflineData)
        Me.Panel1.Controls.Add(Me.tabFormat)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(575, 617)
        Me.Panel1.TabIndex = 11
        '
        'FensalixReportToolTipDisplay1
        '
        Me.FensalixReportToolTipDisplay1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixReportToolTipDisplay1.BackColor = System.Drawing.SystemColors.Control
        Me.FensalixReportToolTipDisplay1.Location = New System.Drawing.Point(262, 588)
        Me.FensalixReportToolTipDisplay1.Name = "FensalixReportToolTipDisplay1"
        Me.FensalixReportToolTipDisplay1.Size = New System.Drawing.Size(168, 22)
        Me.FensalixReportToolTipDisplay1.TabIndex = 12
        Me.FensalixReportToolTipDisplay1.ToolTipText = "<Tool Tip>"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(463, 0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(112, 25)
        Me.btnBack.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnBack.TabIndex = 8
        Me.btnBack.Text = "Back to Parent"
        Me.btnBack.Visible = False
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonsPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsPanel.Location = New System.Drawing.Point(436, 581)
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Size = New System.Drawing.Size(139, 35)
        Me.ButtonsPanel.TabIndex = 10
        '
        'chkCollapsibleHeadings
        '
        Me.chkCollapsibleHeadings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCollapsibleHeadings.BackColor = System.Drawing.Color.Transparent
        Me.chkCollapsibleHeadings.Location = New System.Drawing.Point(7, 590)
        Me.chkCollapsibleHeadings.Name = "chkCollapsibleHeadings"
        Me.chkCollapsibleHeadings.Size = New System.Drawing.Size(126, 18)
        Me.chkCollapsibleHeadings.TabIndex = 1
        Me.chkCollapsibleHeadings.Text = "Collapsible headings"
        Me.chkCollapsibleHeadings.ToolTipText = "When headings are collapsible, the details under each heading are hidden by defau" & _
    "lt and must be shown individually using the + control next to the heading"
        '
        'lblOnlineOfflineData
        '
        Me.lblOnlineOfflineData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOnlineOfflineData.AutoSize = True
        Me.lblOnlineOfflineData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOnlineOfflineData.Location = New System.Drawing.Point(139, 593)
        Me.lblOnlineOfflineData.Name = "lblOnlineOfflineData"
        Me.lblOnlineOfflineData.Size = New System.Drawing.Size(117, 13)
        Me.lblOnlineOfflineData.TabIndex = 11
        Me.lblOnlineOfflineData.Text = "Snapshotted/Live Data"
        Me.lblOnlineOfflineData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOnlineOfflineData.Visible = False
        '
        'tabFormat
        '
        Me.tabFormat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabFormat.BackColor = System.Drawing.Color.Transparent
        Me.tabFormat.FirstTabOffset = 3
        Me.tabFormat.FlatBorderColor = System.Drawing.SystemColors.Control
        Me.tabFormat.Location = New System.Drawing.Point(0, 5)
        Me.tabFormat.Name = "tabFormat"
        Me.tabFormat.PanelFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabFormat.ShowFocusRectangle = False
        Me.tabFormat.Size = New System.Drawing.Size(575, 576)
        Me.tabFormat.TabIndex = 9
        Me.tabFormat.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagPaper, Me.pagGrid})
        Me.tabFormat.TabStripFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabFormat.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagPaper
        '
        Me.pagPaper.Controls.Add(Me.ReportViewer)
        Me.pagPaper.Location = New System.Drawing.Point(1, 21)
        Me.pagPaper.Name = "pagPaper"
        Me.pagPaper.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPaper.Size = New System.Drawing.Size(573, 554)
        Me.pagPaper.TabStop = True
        Me.pagPaper.Text = "Paper/Chart Report"
        '
        'ReportViewer
        '
        Me.ReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer.LocalReport.EnableExternalImages = True
        Me.ReportViewer.LocalReport.EnableHyperlinks = True
        Me.ReportViewer.Location = New System.Drawing.Point(6, 6)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.ReportViewer.Size = New System.Drawing.Size(561, 542)
        Me.ReportViewer.TabIndex = 0
        Me.ReportViewer.WaitControlDisplayAfter = 0
        Me.ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
        '
        'pagGrid
        '
        Me.pagGrid.Controls.Add(Me.grdData)
        Me.pagGrid.Location = New System.Drawing.Point(1, 21)
        Me.pagGrid.Name = "pagGrid"
        Me.pagGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.pagGrid.Size = New System.Drawing.Size(573, 554)
        Me.pagGrid.TabStop = True
        Me.pagGrid.Text = "Data Grid"
        '
        'grdData
        '
        Me.grdData.AllowEdit = False
        Me.grdData.AllowMultiSelect = False
        Me.grdData.AllowSearchPanel = False
        Me.grdData.AllowSelectAll = False
        Me.grdData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdData.BackColor = System.Drawing.Color.Transparent
        Me.grdData.BulkUpdatesCommand.IsVisible = False
        Me.grdData.DefaultReportCommand.IsEnabled = False
        Me.grdData.DefaultReportCommand.IsVisible = False
        Me.grdData.DeleteCommand.IsVisible = False
        Me.grdData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdData.InitialRowLoadLimit = 0
        Me.grdData.Location = New System.Drawing.Point(6, 6)
        Me.grdData.Name = "grdData"
        Me.grdData.NewRecordCommand.IsVisible = False
        Me.grdData.ShowButtonsPanel = False
        Me.grdData.ShowHeadings = True
        Me.grdData.Size = New System.Drawing.Size(561, 542)
        Me.grdData.TabIndex = 0
        Me.grdData.UseRecentItems = False
        Me.grdData.ViewDetailsCommand.IsVisible = False
        Me.grdData.ViewSettingsCommand.AllowChangeColumns = False
        '
        'FENSALIXReportViewer
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(851, 629)
        Me.ContextType = Global.EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.pnlMainContainer)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.uiPanelCriteria)
        Me.Name = "FENSALIXReportViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Report Viewer"
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCriteria.ResumeLayout(False)
        Me.uiPanelCriteriaContainer.ResumeLayout(False)
        Me.pnlCriteria.Panel1.ResumeLayout(False)
        Me.pnlCriteria.Panel1.PerformLayout()
        Me.pnlCriteria.Panel2.ResumeLayout(False)
        CType(Me.pnlCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCriteria.ResumeLayout(False)
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMainContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.tabFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFormat.ResumeLayout(False)
        Me.pagPaper.ResumeLayout(False)
        Me.pagGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents uiPanelCriteria As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelCriteriaContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents pnlMain As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents FensalixCriteriaPanel1 As EvlaVan.TorbeRel.BrivaBex.CCCCriteriaPanel
    Friend WithEvents pnlMainContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents tabFormat As BrivaBex.FENSALIXTab
    Friend WithEvents pagPaper As Janus.Windows.UI.Tab.UITabPage
    Private WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents pagGrid As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdData As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pnlCriteria As System.Windows.Forms.SplitContainer
    Friend WithEvents lblNotifyReqCriteria As System.Windows.Forms.Label
    Friend WithEvents imgWarning As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkCollapsibleHeadings As BrivaBex.FENSALIXCheckBox
    Friend WithEvents lblOnlineOfflineData As System.Windows.Forms.Label
    Friend WithEvents btnBack As BrivaBex.FENSALIXButton
    Friend WithEvents FensalixReportToolTipDisplay1 As FENSALIXReportToolTipDisplay
End Class
