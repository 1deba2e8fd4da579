<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCbaseWizardForm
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
        Dim grdStepList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCbaseWizardForm))
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.FooterPanel = New Janus.Windows.UI.Dock.UIPanel()
        Me.FooterPanelContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnFinish = New FENSALIXButton()
        Me.AuditDetailsControl = New FENSALIXAuditDetailsControl()
        Me.btnCancel = New FENSALIXButton()
        Me.btnPrevious = New FENSALIXButton()
        Me.btnNext = New FENSALIXButton()
        Me.StepListPanel = New Janus.Windows.UI.Dock.UIPanel()
        Me.StepListPanelContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.grdStepList = New Janus.Windows.GridEX.GridEX()
        Me.HeaderPanel = New Janus.Windows.UI.Dock.UIPanel()
        Me.HeaderPanelContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.PanelCaption = New System.Windows.Forms.Panel()
        Me.lblStepDescription = New System.Windows.Forms.Label()
        Me.lblStepCaption = New System.Windows.Forms.Label()
        Me.CurrentStepPanel = New Janus.Windows.UI.Dock.UIPanel()
        Me.CurrentStepPanelContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.FooterPanelContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.StepListPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StepListPanel.SuspendLayout()
        Me.StepListPanelContainer.SuspendLayout()
        CType(Me.grdStepList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.HeaderPanelContainer.SuspendLayout()
        Me.PanelCaption.SuspendLayout()
        CType(Me.CurrentStepPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CurrentStepPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.AllowAutoHideAnimation = False
        Me.UiPanelManager1.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><AutoHidePanelToolT" &
    "ip>Hide</AutoHidePanelToolTip></LocalizableData>"
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.DefaultPanelSettings.AutoHideButtonVisible = False
        Me.UiPanelManager1.DefaultPanelSettings.BorderPanel = False
        Me.UiPanelManager1.DefaultPanelSettings.CaptionFormatStyle.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.UiPanelManager1.DefaultPanelSettings.CaptionHeight = 19
        Me.UiPanelManager1.DefaultPanelSettings.CaptionVisible = False
        Me.UiPanelManager1.DefaultPanelSettings.CloseButtonVisible = False
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.ShowAutoHidePanelsOnClick = True
        Me.UiPanelManager1.SplitterSize = 3
        Me.UiPanelManager1.UseThemes = False
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'FooterPanel
        '
        Me.FooterPanel.Id = New System.Guid("f73a595a-5bb0-4af6-a63f-75ef217e3193")
        Me.UiPanelManager1.Panels.Add(Me.FooterPanel)
        '
        'StepListPanel
        '
        Me.StepListPanel.Id = New System.Guid("66bdae1e-a744-419e-ab5a-b6f20a42c743")
        Me.UiPanelManager1.Panels.Add(Me.StepListPanel)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Id = New System.Guid("572859c0-9eb1-4e26-b15e-0e452aaddcdf")
        Me.UiPanelManager1.Panels.Add(Me.HeaderPanel)
        '
        'CurrentStepPanel
        '
        Me.CurrentStepPanel.Id = New System.Guid("892873cf-9f7d-4f91-8dc0-feb1b8093371")
        Me.UiPanelManager1.Panels.Add(Me.CurrentStepPanel)
        '
        'UiPanelManager1_Container_0
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("f73a595a-5bb0-4af6-a63f-75ef217e3193"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(844, 41), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("66bdae1e-a744-419e-ab5a-b6f20a42c743"), Janus.Windows.UI.Dock.PanelDockStyle.Left, New System.Drawing.Size(148, 459), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("572859c0-9eb1-4e26-b15e-0e452aaddcdf"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(696, 57), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("892873cf-9f7d-4f91-8dc0-feb1b8093371"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(696, 402), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("2a098cd7-6be7-4f0f-ab4d-d92bff99188b"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("572859c0-9eb1-4e26-b15e-0e452aaddcdf"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("dfe0d6eb-b263-4e45-9962-51bcdde9979f"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("66bdae1e-a744-419e-ab5a-b6f20a42c743"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("892873cf-9f7d-4f91-8dc0-feb1b8093371"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f73a595a-5bb0-4af6-a63f-75ef217e3193"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'FooterPanel
        '
        Me.FooterPanel.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.FooterPanel.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.FooterPanel.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.FooterPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FooterPanel.InnerContainer = Me.FooterPanelContainer
        Me.FooterPanel.Location = New System.Drawing.Point(0, 459)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FooterPanel.MaximumSize = New System.Drawing.Size(-1, 41)
        Me.FooterPanel.MinimumSize = New System.Drawing.Size(-1, 41)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(844, 41)
        Me.FooterPanel.TabIndex = 4
        Me.FooterPanel.Text = "FooterPanel"
        '
        'FooterPanelContainer
        '
        Me.FooterPanelContainer.Controls.Add(Me.Panel1)
        Me.FooterPanelContainer.Location = New System.Drawing.Point(0, 3)
        Me.FooterPanelContainer.Name = "FooterPanelContainer"
        Me.FooterPanelContainer.Size = New System.Drawing.Size(844, 38)
        Me.FooterPanelContainer.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnFinish)
        Me.Panel1.Controls.Add(Me.AuditDetailsControl)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(844, 38)
        Me.Panel1.TabIndex = 10
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnFinish.Location = New System.Drawing.Point(746, 3)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(96, 32)
        Me.btnFinish.TabIndex = 7
        Me.btnFinish.Text = "&Finish"
        '
        'AuditDetailsControl
        '
        Me.AuditDetailsControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AuditDetailsControl.Command = Nothing
        Me.AuditDetailsControl.Location = New System.Drawing.Point(4, 3)
        Me.AuditDetailsControl.Margin = New System.Windows.Forms.Padding(4)
        Me.AuditDetailsControl.Name = "AuditDetailsControl"
        Me.AuditDetailsControl.Size = New System.Drawing.Size(429, 30)
        Me.AuditDetailsControl.TabIndex = 9
        Me.AuditDetailsControl.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(440, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(542, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(96, 32)
        Me.btnPrevious.TabIndex = 5
        Me.btnPrevious.Text = "< &Back"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(644, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 32)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "&Next >"
        '
        'StepListPanel
        '
        Me.StepListPanel.ActiveCaptionMode = Janus.Windows.UI.Dock.ActiveCaptionMode.OfficeStyle
        Me.StepListPanel.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.StepListPanel.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.StepListPanel.AllowResize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.StepListPanel.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.StepListPanel.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.StepListPanel.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.StepListPanel.InnerContainer = Me.StepListPanelContainer
        Me.StepListPanel.Location = New System.Drawing.Point(0, 0)
        Me.StepListPanel.Name = "StepListPanel"
        Me.StepListPanel.Size = New System.Drawing.Size(148, 459)
        Me.StepListPanel.TabIndex = 4
        Me.StepListPanel.TabStop = False
        Me.StepListPanel.Text = "Steps"
        '
        'StepListPanelContainer
        '
        Me.StepListPanelContainer.Controls.Add(Me.grdStepList)
        Me.StepListPanelContainer.Location = New System.Drawing.Point(0, 19)
        Me.StepListPanelContainer.Name = "StepListPanelContainer"
        Me.StepListPanelContainer.Size = New System.Drawing.Size(145, 440)
        Me.StepListPanelContainer.TabIndex = 0
        Me.StepListPanelContainer.TabStop = False
        '
        'grdStepList
        '
        Me.grdStepList.BackColor = System.Drawing.SystemColors.Control
        Me.grdStepList.BackgroundImage = CType(resources.GetObject("grdStepList.BackgroundImage"), System.Drawing.Image)
        Me.grdStepList.BackgroundImageDrawMode = Janus.Windows.GridEX.BackgroundImageDrawMode.Stretch
        Me.grdStepList.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.grdStepList.ColumnAutoResize = True
        grdStepList_DesignTimeLayout.LayoutString = resources.GetString("grdStepList_DesignTimeLayout.LayoutString")
        Me.grdStepList.DesignTimeLayout = grdStepList_DesignTimeLayout
        Me.grdStepList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdStepList.FocusCellDisplayMode = Janus.Windows.GridEX.FocusCellDisplayMode.UseFormatStyle
        Me.grdStepList.FocusCellFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseAlpha
        Me.grdStepList.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.grdStepList.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdStepList.Font = New System.Drawing.Font("Tahoma", 7.75!)
        Me.grdStepList.GroupByBoxVisible = False
        Me.grdStepList.Location = New System.Drawing.Point(0, 0)
        Me.grdStepList.Name = "grdStepList"
        Me.grdStepList.RowFormatStyle.ForeColor = System.Drawing.Color.Lavender
        Me.grdStepList.SelectedFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdStepList.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Empty
        Me.grdStepList.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.grdStepList.SelectedInactiveFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdStepList.Size = New System.Drawing.Size(145, 440)
        Me.grdStepList.TabIndex = 8
        Me.grdStepList.TableHeaderFormatStyle.Appearance = Janus.Windows.GridEX.Appearance.FlatBorderless
        Me.grdStepList.TableHeaderFormatStyle.BackColor = System.Drawing.Color.White
        Me.grdStepList.TabStop = False
        Me.grdStepList.ThemedAreas = CType(((((((((Janus.Windows.GridEX.ThemedArea.ScrollBars Or Janus.Windows.GridEX.ThemedArea.EditControls) _
            Or Janus.Windows.GridEX.ThemedArea.Headings) _
            Or Janus.Windows.GridEX.ThemedArea.GroupByBox) _
            Or Janus.Windows.GridEX.ThemedArea.TreeGliphs) _
            Or Janus.Windows.GridEX.ThemedArea.GroupRows) _
            Or Janus.Windows.GridEX.ThemedArea.ControlBorder) _
            Or Janus.Windows.GridEX.ThemedArea.Cards) _
            Or Janus.Windows.GridEX.ThemedArea.CheckBoxes), Janus.Windows.GridEX.ThemedArea)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.HeaderPanel.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.HeaderPanel.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.HeaderPanel.InnerContainer = Me.HeaderPanelContainer
        Me.HeaderPanel.Location = New System.Drawing.Point(148, 0)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPanel.MaximumSize = New System.Drawing.Size(-1, 53)
        Me.HeaderPanel.MinimumSize = New System.Drawing.Size(-1, 53)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(696, 57)
        Me.HeaderPanel.TabIndex = 4
        Me.HeaderPanel.TabStop = False
        Me.HeaderPanel.Text = "HeaderPanel"
        '
        'HeaderPanelContainer
        '
        Me.HeaderPanelContainer.Controls.Add(Me.PanelCaption)
        Me.HeaderPanelContainer.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanelContainer.Name = "HeaderPanelContainer"
        Me.HeaderPanelContainer.Size = New System.Drawing.Size(696, 54)
        Me.HeaderPanelContainer.TabIndex = 0
        Me.HeaderPanelContainer.TabStop = False
        '
        'PanelCaption
        '
        Me.PanelCaption.BackgroundImage = CType(resources.GetObject("PanelCaption.BackgroundImage"), System.Drawing.Image)
        Me.PanelCaption.Controls.Add(Me.lblStepDescription)
        Me.PanelCaption.Controls.Add(Me.lblStepCaption)
        Me.PanelCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCaption.Location = New System.Drawing.Point(0, 0)
        Me.PanelCaption.Name = "PanelCaption"
        Me.PanelCaption.Size = New System.Drawing.Size(696, 54)
        Me.PanelCaption.TabIndex = 5
        '
        'lblStepDescription
        '
        Me.lblStepDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStepDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblStepDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepDescription.ForeColor = System.Drawing.Color.Lavender
        Me.lblStepDescription.Location = New System.Drawing.Point(31, 24)
        Me.lblStepDescription.Name = "lblStepDescription"
        Me.lblStepDescription.Size = New System.Drawing.Size(595, 26)
        Me.lblStepDescription.TabIndex = 1
        Me.lblStepDescription.Text = "<Step Description>"
        Me.lblStepDescription.UseMnemonic = False
        '
        'lblStepCaption
        '
        Me.lblStepCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStepCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblStepCaption.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepCaption.ForeColor = System.Drawing.Color.Lavender
        Me.lblStepCaption.Location = New System.Drawing.Point(9, 4)
        Me.lblStepCaption.Name = "lblStepCaption"
        Me.lblStepCaption.Size = New System.Drawing.Size(620, 18)
        Me.lblStepCaption.TabIndex = 0
        Me.lblStepCaption.Text = "<Step Caption>"
        Me.lblStepCaption.UseMnemonic = False
        '
        'CurrentStepPanel
        '
        Me.CurrentStepPanel.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CurrentStepPanel.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CurrentStepPanel.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.CurrentStepPanel.InnerContainer = Me.CurrentStepPanelContainer
        Me.CurrentStepPanel.Location = New System.Drawing.Point(148, 57)
        Me.CurrentStepPanel.Name = "CurrentStepPanel"
        Me.CurrentStepPanel.Size = New System.Drawing.Size(696, 402)
        Me.CurrentStepPanel.TabIndex = 4
        Me.CurrentStepPanel.Text = "Current Step"
        '
        'CurrentStepPanelContainer
        '
        Me.CurrentStepPanelContainer.Location = New System.Drawing.Point(0, 0)
        Me.CurrentStepPanelContainer.Name = "CurrentStepPanelContainer"
        Me.CurrentStepPanelContainer.Size = New System.Drawing.Size(696, 402)
        Me.CurrentStepPanelContainer.TabIndex = 0
        '
        'CCCbaseWizardForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(844, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.CurrentStepPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.StepListPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Name = "CCCbaseWizardForm"
        Me.Padding = New System.Windows.Forms.Padding(0)
        Me.Text = "Wizard - (Do not change the size of the base wizard)"
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanelContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.StepListPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StepListPanel.ResumeLayout(False)
        Me.StepListPanelContainer.ResumeLayout(False)
        CType(Me.grdStepList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanelContainer.ResumeLayout(False)
        Me.PanelCaption.ResumeLayout(False)
        CType(Me.CurrentStepPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CurrentStepPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents HeaderPanel As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents HeaderPanelContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents FooterPanel As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents FooterPanelContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents StepListPanel As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents StepListPanelContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents CurrentStepPanel As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents CurrentStepPanelContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents btnFinish As FENSALIXButton
    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents btnPrevious As FENSALIXButton
    Friend WithEvents btnNext As FENSALIXButton
    Friend WithEvents grdStepList As Janus.Windows.GridEX.GridEX
    Friend WithEvents PanelCaption As System.Windows.Forms.Panel
    Friend WithEvents lblStepDescription As System.Windows.Forms.Label
    Friend WithEvents lblStepCaption As System.Windows.Forms.Label
    Friend WithEvents AuditDetailsControl As FENSALIXAuditDetailsControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
