<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXHelpTopicListForm
    Inherits CCCbaseForm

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
        Me.grdHelpTopics = New FENSALIXWinDataGrid()
        Me.btnDSUpdates = New FENSALIXButton()
        Me.MainFormPanelManager = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.pnlContents = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContentsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.FensalixPanel1 = New FENSALIXPanel(Me.components)
        Me.btnOtherCommands = New FENSALIXMultiCommandButton()
        Me.btnSearchClear = New FENSALIXButton()
        Me.btnGoBack = New FENSALIXButton()
        Me.btnSearch = New FENSALIXButton()
        Me.txtSearch = New FENSALIXEditBox()
        Me.webBrowserBody = New System.Windows.Forms.WebBrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.MainFormPanelManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContents.SuspendLayout()
        Me.pnlContentsContainer.SuspendLayout()
        Me.FensalixPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdHelpTopics
        '
        Me.grdHelpTopics.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdHelpTopics.AllowEdit = False
        Me.grdHelpTopics.AllowFindPanel = False
        Me.grdHelpTopics.AllowListDragDrop = False
        Me.grdHelpTopics.AllowSelectAll = False
        Me.grdHelpTopics.AllowUserToShowOrHideFindPanel = False
        Me.grdHelpTopics.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHelpTopics.BackColor = System.Drawing.Color.Transparent
        Me.grdHelpTopics.BulkUpdatesCommand.IsEnabled = False
        Me.grdHelpTopics.BulkUpdatesCommand.IsVisible = False
        Me.grdHelpTopics.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdHelpTopics.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdHelpTopics.ExportToExcelCommand.IsEnabled = False
        Me.grdHelpTopics.ExportToExcelCommand.IsVisible = False
        Me.grdHelpTopics.InitialRowLoadLimit = 0
        Me.grdHelpTopics.Location = New System.Drawing.Point(3, 27)
        Me.grdHelpTopics.Name = "grdHelpTopics"
        Me.grdHelpTopics.Size = New System.Drawing.Size(248, 335)
        Me.grdHelpTopics.SizeColumnstoFitGrid = True
        Me.grdHelpTopics.TabIndex = 0
        Me.grdHelpTopics.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowFiltering = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdHelpTopics.ViewSettingsCommand.AllowSorting = False
        Me.grdHelpTopics.ViewSettingsCommand.DataViewSaveOptions = CType(2, EvlaVan.TorbeRel.VallaDor.DataViewSaveOptions)
        Me.grdHelpTopics.ViewSettingsCommand.IsEnabled = False
        Me.grdHelpTopics.ViewSettingsCommand.IsVisible = False
        Me.grdHelpTopics.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'btnDSUpdates
        '
        Me.btnDSUpdates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDSUpdates.Location = New System.Drawing.Point(345, 360)
        Me.btnDSUpdates.Name = "btnDSUpdates"
        Me.btnDSUpdates.Size = New System.Drawing.Size(96, 32)
        Me.btnDSUpdates.TabIndex = 1005
        Me.btnDSUpdates.Text = "Updates..."
        Me.btnDSUpdates.ToolTipText = "NOTE: Only available during Design Time (In Visual Studio)"
        '
        'MainFormPanelManager
        '
        Me.MainFormPanelManager.AllowAutoHideAnimation = False
        Me.MainFormPanelManager.AllowPanelDrag = False
        Me.MainFormPanelManager.AllowPanelDrop = False
        Me.MainFormPanelManager.BackColorResizeBar = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.BackColorSplitter = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><AutoHidePanelToolTip" & _
    ">Hide</AutoHidePanelToolTip></LocalizableData>"
        Me.MainFormPanelManager.ContainerControl = Me
        Me.MainFormPanelManager.DefaultPanelSettings.ActiveCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.BorderPanelColor = System.Drawing.SystemColors.ControlDarkDark
        Me.MainFormPanelManager.DefaultPanelSettings.CaptionFormatStyle.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.MainFormPanelManager.DefaultPanelSettings.CaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.CaptionHeight = 30
        Me.MainFormPanelManager.DefaultPanelSettings.DarkCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.ImageSize = New System.Drawing.Size(16, 16)
        Me.MainFormPanelManager.DefaultPanelSettings.InfoTextFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.InnerContainerFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.DefaultPanelSettings.InnerContainerFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.InnerContainerFormatStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainFormPanelManager.DefaultPanelSettings.LargeImageSize = New System.Drawing.Size(19, 19)
        Me.MainFormPanelManager.DefaultPanelSettings.LightCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.MinimumSize = New System.Drawing.Size(40, 150)
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.DisabledFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.ActiveCaption
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.HotFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColorGradient = System.Drawing.Color.Orange
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Orange
        Me.MainFormPanelManager.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.ShowAutoHidePanelsOnClick = True
        Me.MainFormPanelManager.TabbedMdi = True
        Me.MainFormPanelManager.TabbedMdiSettings.ScrollButtons = CType(1, Janus.Windows.UI.Dock.TabScrollButtons)
        Me.MainFormPanelManager.TabbedMdiSettings.ShowCloseButton = False
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.DisabledFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.HotFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.PressedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.SelectedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStripFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.TabbedMdiSettings.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MainFormPanelManager.TabbedMdiSettings.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        Me.MainFormPanelManager.TabStripFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.UseThemes = False
        Me.MainFormPanelManager.VisualStyle = CType(1, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'pnlContents
        '
        Me.pnlContents.Id = New System.Guid("971272a0-a314-45cc-9be1-3af6d677add5")
        Me.MainFormPanelManager.Panels.Add(Me.pnlContents)
        Me.MainFormPanelManager.BeginPanelInfo()
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("971272a0-a314-45cc-9be1-3af6d677add5"), CType(0, Janus.Windows.UI.Dock.PanelDockStyle), New System.Drawing.Size(260, 395), True)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("971272a0-a314-45cc-9be1-3af6d677add5"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.EndPanelInfo()
        Me.pnlContents.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.pnlContents.InnerContainer = Me.pnlContentsContainer
        Me.pnlContents.Location = New System.Drawing.Point(3, 3)
        Me.pnlContents.Name = "pnlContents"
        Me.pnlContents.Size = New System.Drawing.Size(260, 395)
        Me.pnlContents.TabIndex = 4
        Me.pnlContents.Text = "Contents"
        '
        'pnlContentsContainer
        '
        Me.pnlContentsContainer.Controls.Add(Me.FensalixPanel1)
        Me.pnlContentsContainer.Location = New System.Drawing.Point(1, 30)
        Me.pnlContentsContainer.Name = "pnlContentsContainer"
        Me.pnlContentsContainer.Size = New System.Drawing.Size(254, 364)
        Me.pnlContentsContainer.TabIndex = 0
        '
        'FensalixPanel1
        '
        Me.FensalixPanel1.Controls.Add(Me.btnOtherCommands)
        Me.FensalixPanel1.Controls.Add(Me.btnSearchClear)
        Me.FensalixPanel1.Controls.Add(Me.btnGoBack)
        Me.FensalixPanel1.Controls.Add(Me.btnSearch)
        Me.FensalixPanel1.Controls.Add(Me.txtSearch)
        Me.FensalixPanel1.Controls.Add(Me.grdHelpTopics)
        Me.FensalixPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixPanel1.Name = "FensalixPanel1"
        Me.FensalixPanel1.Size = New System.Drawing.Size(254, 364)
        Me.FensalixPanel1.TabIndex = 1011
        '
        'btnOtherCommands
        '
        Me.btnOtherCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOtherCommands.ButtonStyle = CType(3, Janus.Windows.EditControls.ButtonStyle)
        Me.btnOtherCommands.Location = New System.Drawing.Point(209, 327)
        Me.btnOtherCommands.Margin = New System.Windows.Forms.Padding(5)
        Me.btnOtherCommands.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCommands.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCommands.Name = "btnOtherCommands"
        Me.btnOtherCommands.Padding = New System.Windows.Forms.Padding(5)
        Me.btnOtherCommands.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherCommands.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherCommands.TabIndex = 1011
        Me.btnOtherCommands.ToolTipText = "Use Drop down command list to execute commands"
        '
        'btnSearchClear
        '
        Me.btnSearchClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchClear.Location = New System.Drawing.Point(226, 0)
        Me.btnSearchClear.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSearchClear.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSearchClear.Name = "btnSearchClear"
        Me.btnSearchClear.Size = New System.Drawing.Size(26, 26)
        Me.btnSearchClear.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnSearchClear.TabIndex = 1013
        Me.btnSearchClear.ToolTipText = "Remove search and go back to Help contents. (Also can just press Esc key)"
        '
        'btnGoBack
        '
        Me.btnGoBack.Location = New System.Drawing.Point(2, 0)
        Me.btnGoBack.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnGoBack.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnGoBack.Name = "btnGoBack"
        Me.btnGoBack.Size = New System.Drawing.Size(26, 26)
        Me.btnGoBack.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnGoBack.TabIndex = 1011
        Me.btnGoBack.ToolTipText = "Move back to the previous help topic you were at"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(199, 0)
        Me.btnSearch.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSearch.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(26, 26)
        Me.btnSearch.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.ToolTipText = "Search Help. (Also can just press Enter Key)"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(29, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(169, 21)
        Me.txtSearch.TabIndex = 1
        Me.txtSearch.Text = Nothing
        Me.txtSearch.WatermarkText = "Search Help"
        '
        'webBrowserBody
        '
        Me.webBrowserBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webBrowserBody.IsWebBrowserContextMenuEnabled = False
        Me.webBrowserBody.Location = New System.Drawing.Point(0, 0)
        Me.webBrowserBody.Margin = New System.Windows.Forms.Padding(4)
        Me.webBrowserBody.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowserBody.Name = "webBrowserBody"
        Me.webBrowserBody.Size = New System.Drawing.Size(441, 357)
        Me.webBrowserBody.TabIndex = 1010
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.webBrowserBody)
        Me.Panel1.Controls.Add(Me.btnDSUpdates)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(263, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(441, 395)
        Me.Panel1.TabIndex = 1011
        '
        'FENSALIXHelpTopicListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(707, 401)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHereEvenForHelp
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlContents)
        Me.Name = "FENSALIXHelpTopicListForm"
        Me.Padding = New System.Windows.Forms.Padding(0)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Help"
        CType(Me.MainFormPanelManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContents.ResumeLayout(False)
        Me.pnlContentsContainer.ResumeLayout(False)
        Me.FensalixPanel1.ResumeLayout(False)
        Me.FensalixPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdHelpTopics As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnDSUpdates As FENSALIXButton
    Public WithEvents MainFormPanelManager As Janus.Windows.UI.Dock.UIPanelManager
    Public WithEvents webBrowserBody As System.Windows.Forms.WebBrowser
    Friend WithEvents pnlContents As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents pnlContentsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents txtSearch As FENSALIXEditBox
    Friend WithEvents btnSearch As FENSALIXButton
    Friend WithEvents FensalixPanel1 As FENSALIXPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnGoBack As FENSALIXButton
    Friend WithEvents btnSearchClear As FENSALIXButton
    Friend WithEvents btnOtherCommands As FENSALIXMultiCommandButton
End Class
