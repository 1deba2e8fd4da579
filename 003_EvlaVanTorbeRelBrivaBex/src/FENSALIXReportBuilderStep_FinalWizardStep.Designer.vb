<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_FinalWizardStep
    Inherits FENSALIXDataEntryWizardFinalStep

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
        Me.MsgHistoryUpdateProgressBar = New Janus.Windows.EditControls.UIProgressBar()
        Me.MsgHistoryUpdatePanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblReportMessageUsage = New System.Windows.Forms.Label()
        Me.lblReportMessageUsageFensalixTooltip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.grdViewUsage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.MsgHistoryUpdatePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblChanges
        '
        Me.lblChanges.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChanges.Location = New System.Drawing.Point(33, 31)
        Me.lblChanges.Size = New System.Drawing.Size(624, 170)
        '
        'MsgHistoryUpdateProgressBar
        '
        Me.MsgHistoryUpdateProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MsgHistoryUpdateProgressBar.Location = New System.Drawing.Point(3, 16)
        Me.MsgHistoryUpdateProgressBar.Name = "MsgHistoryUpdateProgressBar"
        Me.MsgHistoryUpdateProgressBar.Size = New System.Drawing.Size(515, 23)
        Me.MsgHistoryUpdateProgressBar.TabIndex = 1
        '
        'MsgHistoryUpdatePanel
        '
        Me.MsgHistoryUpdatePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MsgHistoryUpdatePanel.Controls.Add(Me.Label1)
        Me.MsgHistoryUpdatePanel.Controls.Add(Me.MsgHistoryUpdateProgressBar)
        Me.MsgHistoryUpdatePanel.Location = New System.Drawing.Point(78, 218)
        Me.MsgHistoryUpdatePanel.Name = "MsgHistoryUpdatePanel"
        Me.MsgHistoryUpdatePanel.Size = New System.Drawing.Size(521, 56)
        Me.MsgHistoryUpdatePanel.TabIndex = 2
        Me.MsgHistoryUpdatePanel.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Updating Message History..."
        '
        'lblReportMessageUsage
        '
        Me.lblReportMessageUsage.AutoSize = True
        Me.lblReportMessageUsage.Location = New System.Drawing.Point(36, 283)
        Me.lblReportMessageUsage.Name = "lblReportMessageUsage"
        Me.lblReportMessageUsage.Size = New System.Drawing.Size(77, 13)
        Me.lblReportMessageUsage.TabIndex = 19
        Me.lblReportMessageUsage.Text = "Report Usage:"
        '
        'lblReportMessageUsageFensalixTooltip
        '
        Me.lblReportMessageUsageFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.lblReportMessageUsageFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblReportMessageUsageFensalixTooltip.Location = New System.Drawing.Point(128, 281)
        Me.lblReportMessageUsageFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblReportMessageUsageFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblReportMessageUsageFensalixTooltip.Name = "lblReportMessageUsageFensalixTooltip"
        Me.lblReportMessageUsageFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.lblReportMessageUsageFensalixTooltip.TabIndex = 20
        Me.lblReportMessageUsageFensalixTooltip.Tooltip = "Lists what other parts of the system have a reference to this saved Report."
        '
        'grdViewUsage
        '
        Me.grdViewUsage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdViewUsage.BackColor = System.Drawing.Color.Transparent
        Me.grdViewUsage.BulkUpdatesCommand.IsEnabled = False
        Me.grdViewUsage.BulkUpdatesCommand.IsVisible = False
        Me.grdViewUsage.DeleteCommand.IsEnabled = False
        Me.grdViewUsage.DeleteCommand.IsVisible = False
        Me.grdViewUsage.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdViewUsage.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdViewUsage.Location = New System.Drawing.Point(36, 299)
        Me.grdViewUsage.Name = "grdViewUsage"
        Me.grdViewUsage.NewRecordCommand.IsEnabled = False
        Me.grdViewUsage.NewRecordCommand.IsVisible = False
        Me.grdViewUsage.ShowButtonsPanel = False
        Me.grdViewUsage.Size = New System.Drawing.Size(621, 105)
        Me.grdViewUsage.SizeColumnstoFitGrid = True
        Me.grdViewUsage.TabIndex = 18
        Me.grdViewUsage.ViewDetailsCommand.IsEnabled = False
        Me.grdViewUsage.ViewDetailsCommand.IsVisible = False
        Me.grdViewUsage.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdViewUsage.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdViewUsage.ViewSettingsCommand.IsEnabled = False
        Me.grdViewUsage.ViewSettingsCommand.IsVisible = False
        Me.grdViewUsage.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'FENSALIXReportBuilderStep_FinalWizardStep
        '
        Me.Controls.Add(Me.lblReportMessageUsage)
        Me.Controls.Add(Me.lblReportMessageUsageFensalixTooltip)
        Me.Controls.Add(Me.grdViewUsage)
        Me.Controls.Add(Me.MsgHistoryUpdatePanel)
        Me.Name = "FENSALIXReportBuilderStep_FinalWizardStep"
        Me.StepDescription = "Click Finish to save changes (or cancel to close form and discard changes)"
        Me.Controls.SetChildIndex(Me.lblChanges, 0)
        Me.Controls.SetChildIndex(Me.MsgHistoryUpdatePanel, 0)
        Me.Controls.SetChildIndex(Me.grdViewUsage, 0)
        Me.Controls.SetChildIndex(Me.lblReportMessageUsageFensalixTooltip, 0)
        Me.Controls.SetChildIndex(Me.lblReportMessageUsage, 0)
        Me.MsgHistoryUpdatePanel.ResumeLayout(False)
        Me.MsgHistoryUpdatePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MsgHistoryUpdatePanel As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblReportMessageUsage As Label
    Friend WithEvents lblReportMessageUsageFensalixTooltip As FENSALIXTooltip
    Friend WithEvents grdViewUsage As FENSALIXWinDataGrid
    Friend WithEvents MsgHistoryUpdateProgressBar As Janus.Windows.EditControls.UIProgressBar
End Class
