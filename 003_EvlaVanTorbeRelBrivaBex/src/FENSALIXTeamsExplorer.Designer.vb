<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXTeamsExplorer
    Inherits Global.EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tabTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagActiveTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendActiveTeamsCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdActiveTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagPendingTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.tabPendingTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagPendingScheduledTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdPendingScheduledTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagPendingInactiveTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnScheduleTeamsCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdPendingInactiveTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagFailedTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendFailedTeamsCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdFailedTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagExpiredTeams = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdExpiredTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeams.SuspendLayout()
        Me.pagActiveTeams.SuspendLayout()
        Me.pagPendingTeams.SuspendLayout()
        CType(Me.tabPendingTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPendingTeams.SuspendLayout()
        Me.pagPendingScheduledTeams.SuspendLayout()
        Me.pagPendingInactiveTeams.SuspendLayout()
        Me.pagFailedTeams.SuspendLayout()
        Me.pagExpiredTeams.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabTeams
        '
        Me.tabTeams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabTeams.BackColor = System.Drawing.Color.Transparent
        Me.tabTeams.Location = New System.Drawing.Point(6, 6)
        Me.tabTeams.Name = "tabTeams"
        Me.tabTeams.Size = New System.Drawing.Size(710, 467)
        Me.tabTeams.TabIndex = 3
        Me.tabTeams.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagActiveTeams, Me.pagPendingTeams, Me.pagFailedTeams, Me.pagExpiredTeams})
        Me.tabTeams.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagActiveTeams
        '
        Me.pagActiveTeams.Controls.Add(Me.btnResendActiveTeamsCmd)
        Me.pagActiveTeams.Controls.Add(Me.grdActiveTeams)
        Me.pagActiveTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagActiveTeams.Name = "pagActiveTeams"
        Me.pagActiveTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagActiveTeams.Size = New System.Drawing.Size(708, 445)
        Me.pagActiveTeams.TabStop = True
        Me.pagActiveTeams.Text = "Active"
        '
        'btnResendActiveTeamsCmd
        '
        Me.btnResendActiveTeamsCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendActiveTeamsCmd.Location = New System.Drawing.Point(204, 407)
        Me.btnResendActiveTeamsCmd.Name = "btnResendActiveTeamsCmd"
        Me.btnResendActiveTeamsCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendActiveTeamsCmd.TabIndex = 2
        Me.btnResendActiveTeamsCmd.Text = ""
        '
        'grdActiveTeams
        '
        Me.grdActiveTeams.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdActiveTeams.AllowEdit = False
        Me.grdActiveTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdActiveTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdActiveTeams.DataCaption = ""
        Me.grdActiveTeams.DeleteCommand.IsEnabled = False
        Me.grdActiveTeams.DeleteCommand.IsVisible = False
        Me.grdActiveTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdActiveTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdActiveTeams.Location = New System.Drawing.Point(3, 3)
        Me.grdActiveTeams.Name = "grdActiveTeams"
        Me.grdActiveTeams.NewRecordCommand.IsEnabled = False
        Me.grdActiveTeams.NewRecordCommand.IsVisible = False
        Me.grdActiveTeams.Size = New System.Drawing.Size(702, 439)
        Me.grdActiveTeams.SizeColumnstoFitGrid = True
        Me.grdActiveTeams.TabIndex = 1
        Me.grdActiveTeams.UseRecentItems = False
        '
        'pagPendingTeams
        '
        Me.pagPendingTeams.Controls.Add(Me.tabPendingTeams)
        Me.pagPendingTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagPendingTeams.Name = "pagPendingTeams"
        Me.pagPendingTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPendingTeams.Size = New System.Drawing.Size(708, 445)
        Me.pagPendingTeams.TabStop = True
        Me.pagPendingTeams.Text = "Pending"
        '
        'tabPendingTeams
        '
        Me.tabPendingTeams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabPendingTeams.BackColor = System.Drawing.Color.Transparent
        Me.tabPendingTeams.Location = New System.Drawing.Point(6, 6)
        Me.tabPendingTeams.Name = "tabPendingTeams"
        Me.tabPendingTeams.Size = New System.Drawing.Size(696, 433)
        Me.tabPendingTeams.TabIndex = 4
        Me.tabPendingTeams.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagPendingScheduledTeams, Me.pagPendingInactiveTeams})
        Me.tabPendingTeams.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagPendingScheduledTeams
        '
        Me.pagPendingScheduledTeams.Controls.Add(Me.grdPendingScheduledTeams)
        Me.pagPendingScheduledTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagPendingScheduledTeams.Name = "pagPendingScheduledTeams"
        Me.pagPendingScheduledTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPendingScheduledTeams.Size = New System.Drawing.Size(694, 411)
        Me.pagPendingScheduledTeams.TabStop = True
        Me.pagPendingScheduledTeams.Text = "Scheduled"
        '
        'grdPendingScheduledTeams
        '
        Me.grdPendingScheduledTeams.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdPendingScheduledTeams.AllowEdit = False
        Me.grdPendingScheduledTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdPendingScheduledTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdPendingScheduledTeams.DataCaption = ""
        Me.grdPendingScheduledTeams.DeleteCommand.IsEnabled = False
        Me.grdPendingScheduledTeams.DeleteCommand.IsVisible = False
        Me.grdPendingScheduledTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPendingScheduledTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPendingScheduledTeams.Location = New System.Drawing.Point(3, 3)
        Me.grdPendingScheduledTeams.Name = "grdPendingScheduledTeams"
        Me.grdPendingScheduledTeams.NewRecordCommand.IsVisible = False
        Me.grdPendingScheduledTeams.Size = New System.Drawing.Size(688, 405)
        Me.grdPendingScheduledTeams.SizeColumnstoFitGrid = True
        Me.grdPendingScheduledTeams.TabIndex = 0
        Me.grdPendingScheduledTeams.UseRecentItems = False
        '
        'pagPendingInactiveTeams
        '
        Me.pagPendingInactiveTeams.Controls.Add(Me.btnScheduleTeamsCmd)
        Me.pagPendingInactiveTeams.Controls.Add(Me.grdPendingInactiveTeams)
        Me.pagPendingInactiveTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagPendingInactiveTeams.Name = "pagPendingInactiveTeams"
        Me.pagPendingInactiveTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPendingInactiveTeams.Size = New System.Drawing.Size(694, 411)
        Me.pagPendingInactiveTeams.TabStop = True
        Me.pagPendingInactiveTeams.Text = "Inactive"
        '
        'btnScheduleTeamsCmd
        '
        Me.btnScheduleTeamsCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnScheduleTeamsCmd.Location = New System.Drawing.Point(205, 373)
        Me.btnScheduleTeamsCmd.Name = "btnScheduleTeamsCmd"
        Me.btnScheduleTeamsCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnScheduleTeamsCmd.TabIndex = 3
        Me.btnScheduleTeamsCmd.Text = ""
        '
        'grdPendingInactiveTeams
        '
        Me.grdPendingInactiveTeams.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdPendingInactiveTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdPendingInactiveTeams.BulkUpdatesCommand.IsEnabled = False
        Me.grdPendingInactiveTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdPendingInactiveTeams.DataCaption = ""
        Me.grdPendingInactiveTeams.DeleteCommand.IsEnabled = False
        Me.grdPendingInactiveTeams.DeleteCommand.IsVisible = False
        Me.grdPendingInactiveTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPendingInactiveTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPendingInactiveTeams.Location = New System.Drawing.Point(3, 3)
        Me.grdPendingInactiveTeams.Name = "grdPendingInactiveTeams"
        Me.grdPendingInactiveTeams.NewRecordCommand.IsVisible = False
        Me.grdPendingInactiveTeams.Size = New System.Drawing.Size(688, 405)
        Me.grdPendingInactiveTeams.SizeColumnstoFitGrid = True
        Me.grdPendingInactiveTeams.TabIndex = 1
        Me.grdPendingInactiveTeams.UseRecentItems = False
        '
        'pagFailedTeams
        '
        Me.pagFailedTeams.Controls.Add(Me.btnResendFailedTeamsCmd)
        Me.pagFailedTeams.Controls.Add(Me.grdFailedTeams)
        Me.pagFailedTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagFailedTeams.Name = "pagFailedTeams"
        Me.pagFailedTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFailedTeams.Size = New System.Drawing.Size(708, 445)
        Me.pagFailedTeams.TabStop = True
        Me.pagFailedTeams.Text = "Failed"
        '
        'btnResendFailedTeamsCmd
        '
        Me.btnResendFailedTeamsCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendFailedTeamsCmd.Location = New System.Drawing.Point(203, 407)
        Me.btnResendFailedTeamsCmd.Name = "btnResendFailedTeamsCmd"
        Me.btnResendFailedTeamsCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendFailedTeamsCmd.TabIndex = 3
        Me.btnResendFailedTeamsCmd.Text = ""
        '
        'grdFailedTeams
        '
        Me.grdFailedTeams.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdFailedTeams.AllowEdit = False
        Me.grdFailedTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdFailedTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdFailedTeams.DataCaption = ""
        Me.grdFailedTeams.DeleteCommand.IsEnabled = False
        Me.grdFailedTeams.DeleteCommand.IsVisible = False
        Me.grdFailedTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFailedTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFailedTeams.Location = New System.Drawing.Point(3, 3)
        Me.grdFailedTeams.Name = "grdFailedTeams"
        Me.grdFailedTeams.NewRecordCommand.IsEnabled = False
        Me.grdFailedTeams.NewRecordCommand.IsVisible = False
        Me.grdFailedTeams.Size = New System.Drawing.Size(702, 439)
        Me.grdFailedTeams.SizeColumnstoFitGrid = True
        Me.grdFailedTeams.TabIndex = 2
        Me.grdFailedTeams.UseRecentItems = False
        '
        'pagExpiredTeams
        '
        Me.pagExpiredTeams.Controls.Add(Me.grdExpiredTeams)
        Me.pagExpiredTeams.Location = New System.Drawing.Point(1, 21)
        Me.pagExpiredTeams.Name = "pagExpiredTeams"
        Me.pagExpiredTeams.Padding = New System.Windows.Forms.Padding(3)
        Me.pagExpiredTeams.Size = New System.Drawing.Size(708, 445)
        Me.pagExpiredTeams.TabStop = True
        Me.pagExpiredTeams.Text = "Expired"
        '
        'grdExpiredTeams
        '
        Me.grdExpiredTeams.AllowDefaultViews = CType(2, EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdExpiredTeams.AllowEdit = False
        Me.grdExpiredTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdExpiredTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdExpiredTeams.DataCaption = ""
        Me.grdExpiredTeams.DeleteCommand.IsEnabled = False
        Me.grdExpiredTeams.DeleteCommand.IsVisible = False
        Me.grdExpiredTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdExpiredTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdExpiredTeams.Location = New System.Drawing.Point(3, 3)
        Me.grdExpiredTeams.Name = "grdExpiredTeams"
        Me.grdExpiredTeams.NewRecordCommand.IsEnabled = False
        Me.grdExpiredTeams.NewRecordCommand.IsVisible = False
        Me.grdExpiredTeams.Size = New System.Drawing.Size(702, 439)
        Me.grdExpiredTeams.SizeColumnstoFitGrid = True
        Me.grdExpiredTeams.TabIndex = 3
        Me.grdExpiredTeams.UseRecentItems = False
        '
        'FENSALIXTeamsExplorer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(722, 479)
        Me.Controls.Add(Me.tabTeams)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(530, 288)
        Me.Name = "FENSALIXTeamsExplorer"
        Me.Text = "Teams Explorer"
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeams.ResumeLayout(False)
        Me.pagActiveTeams.ResumeLayout(False)
        Me.pagPendingTeams.ResumeLayout(False)
        CType(Me.tabPendingTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPendingTeams.ResumeLayout(False)
        Me.pagPendingScheduledTeams.ResumeLayout(False)
        Me.pagPendingInactiveTeams.ResumeLayout(False)
        Me.pagFailedTeams.ResumeLayout(False)
        Me.pagExpiredTeams.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents btnResendEmailCmd As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Public WithEvents btnSMSStatusReceivedCommand As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnRefreshEmailHistory As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPreview As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPrint As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPreviewDocHistory As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPrintDocHistory As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPauseResumeSendingEmails As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPrintEnvelopeHistory As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPauseResumeSendingEnvelope As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents infoMaxEnvelopeRateExceeded As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents lblMaxEnvelopeRateExceeded As System.Windows.Forms.Label
    Friend WithEvents tabTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagActiveTeams As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdActiveTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pagPendingTeams As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagFailedTeams As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagExpiredTeams As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdFailedTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Public WithEvents grdExpiredTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents tabPendingTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagPendingScheduledTeams As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdPendingScheduledTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pagPendingInactiveTeams As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdPendingInactiveTeams As Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnResendActiveTeamsCmd As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnResendFailedTeamsCmd As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnScheduleTeamsCmd As Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton

End Class
