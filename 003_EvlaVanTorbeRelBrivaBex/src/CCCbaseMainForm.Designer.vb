<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCbaseMainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCbaseMainForm))
        Me.MainFormPanelManager = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.pnlMain = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.pnlHelp = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlHelpContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextList = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextListContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextReport = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextReportContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextMsg = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextMsgContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlNotes = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlNotesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlAudit = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlAuditContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextAttachment = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextAttachmentContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextRecent = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextRecentContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextCmds = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextCmdsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlContextCustom = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlContextCustomContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllButThisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FloatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewHorizontalTabGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewVerticalTabGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToNextTabGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToPreviousTabGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerShort = New System.Windows.Forms.Timer(Me.components)
        Me.StatusNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ApplicationContextTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MainFormPanelManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHelp.SuspendLayout()
        CType(Me.pnlContextList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextList.SuspendLayout()
        CType(Me.pnlContextReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextReport.SuspendLayout()
        CType(Me.pnlContextMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextMsg.SuspendLayout()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAudit.SuspendLayout()
        CType(Me.pnlContextAttachment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextAttachment.SuspendLayout()
        CType(Me.pnlContextRecent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextRecent.SuspendLayout()
        CType(Me.pnlContextCmds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextCmds.SuspendLayout()
        CType(Me.pnlContextCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContextCustom.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainFormPanelManager
        '
        Me.MainFormPanelManager.AllowAutoHideAnimation = False
        Me.MainFormPanelManager.AllowPanelDrag = False
        Me.MainFormPanelManager.AllowPanelDrop = False
        Me.MainFormPanelManager.BackColorResizeBar = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.BackColorSplitter = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><AutoHidePanelToolTip>Hide</AutoHidePanelToolTip></LocalizableData>"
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
        Me.MainFormPanelManager.TabbedMdiSettings.ShowCloseButtonOnSelectedTab = True
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.DisabledFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.HotFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.PressedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStateStyles.SelectedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.TabbedMdiSettings.TabStripFormatStyle.BackColor = System.Drawing.SystemColors.Control
        Me.MainFormPanelManager.TabbedMdiSettings.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        Me.MainFormPanelManager.TabbedMdiSettings.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        Me.MainFormPanelManager.TabStripFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainFormPanelManager.Tag = "MainForm"
        Me.MainFormPanelManager.UseThemes = False
        Me.MainFormPanelManager.VisualStyle = CType(1, Janus.Windows.UI.Dock.PanelVisualStyle)
        Me.pnlMain.Id = New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9")
        Me.pnlMain.StaticGroup = True
        Me.pnlHelp.Id = New System.Guid("7aac5f20-c144-432e-9b7a-09e071afc9f8")
        Me.pnlMain.Panels.Add(Me.pnlHelp)
        Me.pnlContextList.Id = New System.Guid("d8d4dfe4-3bed-4ed7-b511-786be2dd9f15")
        Me.pnlMain.Panels.Add(Me.pnlContextList)
        Me.pnlContextReport.Id = New System.Guid("8ffda7af-c5ab-484c-9051-c2cd2131d6c4")
        Me.pnlMain.Panels.Add(Me.pnlContextReport)
        Me.pnlContextMsg.Id = New System.Guid("5efccc84-d031-4224-97ee-12dece4ac322")
        Me.pnlMain.Panels.Add(Me.pnlContextMsg)
        Me.pnlNotes.Id = New System.Guid("371f5e6c-bfe3-48fe-a424-d335be07ab21")
        Me.pnlMain.Panels.Add(Me.pnlNotes)
        Me.pnlAudit.Id = New System.Guid("7d2236d8-1ed7-4ee2-a979-1743e1ae0909")
        Me.pnlMain.Panels.Add(Me.pnlAudit)
        Me.pnlContextAttachment.Id = New System.Guid("1afddbc3-5d20-4df6-8137-45453257ff47")
        Me.pnlMain.Panels.Add(Me.pnlContextAttachment)
        Me.pnlContextRecent.Id = New System.Guid("a27beb7f-fb3a-4ad3-9c25-e433c1219531")
        Me.pnlMain.Panels.Add(Me.pnlContextRecent)
        Me.pnlContextCmds.Id = New System.Guid("d570447c-2feb-42ae-acdc-48694799f6fe")
        Me.pnlMain.Panels.Add(Me.pnlContextCmds)
        Me.pnlContextCustom.Id = New System.Guid("d9464a0c-2b5e-43d0-9240-70a3c2222de5")
        Me.pnlMain.Panels.Add(Me.pnlContextCustom)
        Me.MainFormPanelManager.Panels.Add(Me.pnlMain)
        '
        'Design Time Panel Info:
        '
        Me.MainFormPanelManager.BeginPanelInfo()
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), CType(4, Janus.Windows.UI.Dock.PanelGroupStyle), Janus.Windows.UI.Dock.PanelDockStyle.Left, True, New System.Drawing.Size(199, 601), True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("7aac5f20-c144-432e-9b7a-09e071afc9f8"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("d8d4dfe4-3bed-4ed7-b511-786be2dd9f15"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("8ffda7af-c5ab-484c-9051-c2cd2131d6c4"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("5efccc84-d031-4224-97ee-12dece4ac322"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("371f5e6c-bfe3-48fe-a424-d335be07ab21"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("7d2236d8-1ed7-4ee2-a979-1743e1ae0909"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("1afddbc3-5d20-4df6-8137-45453257ff47"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("a27beb7f-fb3a-4ad3-9c25-e433c1219531"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("d570447c-2feb-42ae-acdc-48694799f6fe"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddDockPanelInfo(New System.Guid("d9464a0c-2b5e-43d0-9240-70a3c2222de5"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, True)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), CType(4, Janus.Windows.UI.Dock.PanelGroupStyle), True, New System.Drawing.Point(75, 75), New System.Drawing.Size(200, 200), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("d8d4dfe4-3bed-4ed7-b511-786be2dd9f15"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("8ffda7af-c5ab-484c-9051-c2cd2131d6c4"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("5efccc84-d031-4224-97ee-12dece4ac322"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("371f5e6c-bfe3-48fe-a424-d335be07ab21"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("1afddbc3-5d20-4df6-8137-45453257ff47"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("a27beb7f-fb3a-4ad3-9c25-e433c1219531"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("d570447c-2feb-42ae-acdc-48694799f6fe"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("d9464a0c-2b5e-43d0-9240-70a3c2222de5"), New System.Guid("2f2d77bb-e707-48a3-a087-9c9311ba3bf9"), -1, False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("90d0f9cd-0e24-4b03-803d-0fa2206f3769"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("5fd8b45c-3fc8-4d74-8819-43d093b79374"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("0acf1b85-b36e-43ba-a1bf-1130c2dde985"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("327b8241-90fd-4702-b756-58d5cddab934"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("e8f0966f-1554-4855-b044-00ea30a3bab2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("1add7557-367b-48e0-b50b-34245d4d55cf"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("2ecf01f4-3616-4451-8360-13fd4c1491af"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("ad4d88c7-ec32-432d-94c0-1b1b85850522"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("5e475516-2f93-44fe-a4cc-c3f818334a59"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("0a19e509-99fd-4774-8aaf-8942a4056484"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("7aac5f20-c144-432e-9b7a-09e071afc9f8"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.AddFloatingPanelInfo(New System.Guid("7d2236d8-1ed7-4ee2-a979-1743e1ae0909"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.MainFormPanelManager.EndPanelInfo()
        '
        'pnlMain
        '
        Me.pnlMain.ActiveCaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.CaptionFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.pnlMain.FloatingLocation = New System.Drawing.Point(75, 75)
        Me.pnlMain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMain.GroupStyle = CType(4, Janus.Windows.UI.Dock.PanelGroupStyle)
        Me.pnlMain.InfoTextFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.Location = New System.Drawing.Point(3, 3)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.SelectedPanel = Me.pnlContextCustom
        Me.pnlMain.ShowOutlookNavigatorConfigureMenu = False
        Me.pnlMain.Size = New System.Drawing.Size(199, 601)
        Me.pnlMain.TabIndex = 4
        Me.pnlMain.TabStateStyles.DisabledFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.TabStateStyles.HotFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.TabStateStyles.PressedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.TabStateStyles.SelectedFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlMain.TabStop = False
        Me.pnlMain.Text = "Main"
        '
        'pnlHelp
        '
        Me.pnlHelp.InnerContainer = Me.pnlHelpContainer
        Me.pnlHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(195, 243)
        Me.pnlHelp.TabIndex = 4
        Me.pnlHelp.Text = "Help"
        '
        'pnlHelpContainer
        '
        Me.pnlHelpContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlHelpContainer.Name = "pnlHelpContainer"
        Me.pnlHelpContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlHelpContainer.TabIndex = 0
        '
        'pnlContextList
        '
        Me.pnlContextList.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.pnlContextList.InnerContainer = Me.pnlContextListContainer
        Me.pnlContextList.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextList.Name = "pnlContextList"
        Me.pnlContextList.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextList.TabIndex = 4
        Me.pnlContextList.Text = "Lists"
        '
        'pnlContextListContainer
        '
        Me.pnlContextListContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextListContainer.Name = "pnlContextListContainer"
        Me.pnlContextListContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextListContainer.TabIndex = 0
        '
        'pnlContextReport
        '
        Me.pnlContextReport.InnerContainer = Me.pnlContextReportContainer
        Me.pnlContextReport.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextReport.Name = "pnlContextReport"
        Me.pnlContextReport.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextReport.TabIndex = 4
        Me.pnlContextReport.Text = "Reports"
        '
        'pnlContextReportContainer
        '
        Me.pnlContextReportContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextReportContainer.Name = "pnlContextReportContainer"
        Me.pnlContextReportContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextReportContainer.TabIndex = 0
        '
        'pnlContextMsg
        '
        Me.pnlContextMsg.InnerContainer = Me.pnlContextMsgContainer
        Me.pnlContextMsg.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextMsg.Name = "pnlContextMsg"
        Me.pnlContextMsg.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextMsg.TabIndex = 4
        Me.pnlContextMsg.Text = "Messages"
        '
        'pnlContextMsgContainer
        '
        Me.pnlContextMsgContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextMsgContainer.Name = "pnlContextMsgContainer"
        Me.pnlContextMsgContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextMsgContainer.TabIndex = 0
        '
        'pnlNotes
        '
        Me.pnlNotes.Image = CType(resources.GetObject("pnlNotes.Image"), System.Drawing.Image)
        Me.pnlNotes.InnerContainer = Me.pnlNotesContainer
        Me.pnlNotes.Location = New System.Drawing.Point(0, 0)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(195, 243)
        Me.pnlNotes.TabIndex = 3
        Me.pnlNotes.Text = "Notes"
        '
        'pnlNotesContainer
        '
        Me.pnlNotesContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlNotesContainer.Name = "pnlNotesContainer"
        Me.pnlNotesContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlNotesContainer.TabIndex = 0
        '
        'pnlAudit
        '
        Me.pnlAudit.InnerContainer = Me.pnlAuditContainer
        Me.pnlAudit.Location = New System.Drawing.Point(0, 0)
        Me.pnlAudit.Name = "pnlAudit"
        Me.pnlAudit.Size = New System.Drawing.Size(195, 243)
        Me.pnlAudit.TabIndex = 4
        Me.pnlAudit.Text = "Audit Record"
        '
        'pnlAuditContainer
        '
        Me.pnlAuditContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlAuditContainer.Name = "pnlAuditContainer"
        Me.pnlAuditContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlAuditContainer.TabIndex = 0
        '
        'pnlContextAttachment
        '
        Me.pnlContextAttachment.InnerContainer = Me.pnlContextAttachmentContainer
        Me.pnlContextAttachment.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextAttachment.Name = "pnlContextAttachment"
        Me.pnlContextAttachment.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextAttachment.TabIndex = 4
        Me.pnlContextAttachment.Text = "Attachments"
        '
        'pnlContextAttachmentContainer
        '
        Me.pnlContextAttachmentContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextAttachmentContainer.Name = "pnlContextAttachmentContainer"
        Me.pnlContextAttachmentContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextAttachmentContainer.TabIndex = 0
        '
        'pnlContextRecent
        '
        Me.pnlContextRecent.InnerContainer = Me.pnlContextRecentContainer
        Me.pnlContextRecent.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextRecent.Name = "pnlContextRecent"
        Me.pnlContextRecent.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextRecent.TabIndex = 4
        Me.pnlContextRecent.Text = "Recent Records"
        '
        'pnlContextRecentContainer
        '
        Me.pnlContextRecentContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextRecentContainer.Name = "pnlContextRecentContainer"
        Me.pnlContextRecentContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextRecentContainer.TabIndex = 0
        '
        'pnlContextCmds
        '
        Me.pnlContextCmds.InnerContainer = Me.pnlContextCmdsContainer
        Me.pnlContextCmds.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextCmds.Name = "pnlContextCmds"
        Me.pnlContextCmds.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextCmds.TabIndex = 4
        Me.pnlContextCmds.Text = "Commands"
        '
        'pnlContextCmdsContainer
        '
        Me.pnlContextCmdsContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextCmdsContainer.Name = "pnlContextCmdsContainer"
        Me.pnlContextCmdsContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextCmdsContainer.TabIndex = 0
        '
        'pnlContextCustom
        '
        Me.pnlContextCustom.InnerContainer = Me.pnlContextCustomContainer
        Me.pnlContextCustom.Location = New System.Drawing.Point(0, 0)
        Me.pnlContextCustom.Name = "pnlContextCustom"
        Me.pnlContextCustom.Size = New System.Drawing.Size(195, 243)
        Me.pnlContextCustom.TabIndex = 4
        Me.pnlContextCustom.Text = "Custom Panel"
        '
        'pnlContextCustomContainer
        '
        Me.pnlContextCustomContainer.Location = New System.Drawing.Point(1, 31)
        Me.pnlContextCustomContainer.Name = "pnlContextCustomContainer"
        Me.pnlContextCustomContainer.Size = New System.Drawing.Size(193, 212)
        Me.pnlContextCustomContainer.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.CloseAllButThisToolStripMenuItem, Me.CloseAllTabsToolStripMenuItem, Me.FloatToolStripMenuItem, Me.ToolStripMenuItem1, Me.NewHorizontalTabGroupToolStripMenuItem, Me.NewVerticalTabGroupToolStripMenuItem, Me.MoveToNextTabGroupToolStripMenuItem, Me.MoveToPreviousTabGroupToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(224, 186)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Image = CType(resources.GetObject("CloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'CloseAllButThisToolStripMenuItem
        '
        Me.CloseAllButThisToolStripMenuItem.Image = CType(resources.GetObject("CloseAllButThisToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloseAllButThisToolStripMenuItem.Name = "CloseAllButThisToolStripMenuItem"
        Me.CloseAllButThisToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CloseAllButThisToolStripMenuItem.Text = "Close All But This"
        Me.CloseAllButThisToolStripMenuItem.ToolTipText = "Close all the tabs except the currently selected tab"
        '
        'CloseAllTabsToolStripMenuItem
        '
        Me.CloseAllTabsToolStripMenuItem.Image = CType(resources.GetObject("CloseAllTabsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloseAllTabsToolStripMenuItem.Name = "CloseAllTabsToolStripMenuItem"
        Me.CloseAllTabsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CloseAllTabsToolStripMenuItem.Text = "Close All Tabs"
        '
        'FloatToolStripMenuItem
        '
        Me.FloatToolStripMenuItem.Name = "FloatToolStripMenuItem"
        Me.FloatToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.FloatToolStripMenuItem.Text = "Float"
        Me.FloatToolStripMenuItem.ToolTipText = "Make the window under the selected tab pop out into a separate floating window. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOTE: Floated windows do not interact with the context panel."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(220, 6)
        '
        'NewHorizontalTabGroupToolStripMenuItem
        '
        Me.NewHorizontalTabGroupToolStripMenuItem.Image = CType(resources.GetObject("NewHorizontalTabGroupToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewHorizontalTabGroupToolStripMenuItem.Name = "NewHorizontalTabGroupToolStripMenuItem"
        Me.NewHorizontalTabGroupToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.NewHorizontalTabGroupToolStripMenuItem.Text = "New Horizontal Tab Group"
        '
        'NewVerticalTabGroupToolStripMenuItem
        '
        Me.NewVerticalTabGroupToolStripMenuItem.Image = CType(resources.GetObject("NewVerticalTabGroupToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewVerticalTabGroupToolStripMenuItem.Name = "NewVerticalTabGroupToolStripMenuItem"
        Me.NewVerticalTabGroupToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.NewVerticalTabGroupToolStripMenuItem.Text = "New Vertical Tab Group"
        '
        'MoveToNextTabGroupToolStripMenuItem
        '
        Me.MoveToNextTabGroupToolStripMenuItem.Name = "MoveToNextTabGroupToolStripMenuItem"
        Me.MoveToNextTabGroupToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.MoveToNextTabGroupToolStripMenuItem.Text = "Move to Next Tab Group"
        '
        'MoveToPreviousTabGroupToolStripMenuItem
        '
        Me.MoveToPreviousTabGroupToolStripMenuItem.Name = "MoveToPreviousTabGroupToolStripMenuItem"
        Me.MoveToPreviousTabGroupToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.MoveToPreviousTabGroupToolStripMenuItem.Text = "Move to Previous Tab Group"
        '
        'TimerShort
        '
        Me.TimerShort.Interval = 1000
        '
        'StatusNotifyIcon
        '
        Me.StatusNotifyIcon.Text = "Status"
        Me.StatusNotifyIcon.Visible = True
        '
        'ApplicationContextTimer
        '
        Me.ApplicationContextTimer.Interval = 200
        '
        'CCCbaseMainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(910, 607)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.pnlMain)
        Me.IsMdiContainer = True
        Me.Name = "CCCbaseMainForm"
        Me.Padding = New System.Windows.Forms.Padding(0)
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Tag = ""
        Me.Text = "CCCBaseMainForm"
        CType(Me.MainFormPanelManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pnlHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHelp.ResumeLayout(False)
        CType(Me.pnlContextList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextList.ResumeLayout(False)
        CType(Me.pnlContextReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextReport.ResumeLayout(False)
        CType(Me.pnlContextMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextMsg.ResumeLayout(False)
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotes.ResumeLayout(False)
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAudit.ResumeLayout(False)
        CType(Me.pnlContextAttachment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextAttachment.ResumeLayout(False)
        CType(Me.pnlContextRecent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextRecent.ResumeLayout(False)
        CType(Me.pnlContextCmds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextCmds.ResumeLayout(False)
        CType(Me.pnlContextCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContextCustom.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllButThisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllTabsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewHorizontalTabGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewVerticalTabGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToNextTabGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToPreviousTabGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerShort As System.Windows.Forms.Timer
    Public WithEvents MainFormPanelManager As Janus.Windows.UI.Dock.UIPanelManager
    Public WithEvents pnlMain As Janus.Windows.UI.Dock.UIPanelGroup
    Public WithEvents pnlContextList As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextListContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextReport As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextReportContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextMsg As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextMsgContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextCmds As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextCmdsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextRecent As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextRecentContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextAttachment As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextAttachmentContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlNotes As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlNotesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlContextCustom As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlContextCustomContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents StatusNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents FloatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplicationContextTimer As System.Windows.Forms.Timer
    Public WithEvents pnlHelp As Janus.Windows.UI.Dock.UIPanel
    Public WithEvents pnlHelpContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents pnlAuditContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Public WithEvents pnlAudit As Janus.Windows.UI.Dock.UIPanel
End Class
