<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTroubleshooterWizard_PickTroubleshooterJobStep
    Inherits FENSALIXBaseWizardStep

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
        Me.grdJobs = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdJobs
        '
        Me.grdJobs.AllowEdit = False
        Me.grdJobs.AllowFindPanel = False
        Me.grdJobs.AllowListDragDrop = False
        Me.grdJobs.AllowMultiSelect = False
        Me.grdJobs.AllowSearchPanel = False
        Me.grdJobs.AllowSelectAll = False
        Me.grdJobs.AllowUserToShowOrHideFindPanel = False
        Me.grdJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdJobs.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.grdJobs.BulkUpdatesCommand.IsEnabled = False
        Me.grdJobs.BulkUpdatesCommand.IsVisible = False
        Me.grdJobs.DeleteCommand.IsEnabled = False
        Me.grdJobs.DeleteCommand.IsVisible = False
        Me.grdJobs.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdJobs.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdJobs.ExportToExcelCommand.IsEnabled = False
        Me.grdJobs.ExportToExcelCommand.IsVisible = False
        Me.grdJobs.InitialRowLoadLimit = 0
        Me.grdJobs.Location = New System.Drawing.Point(3, 3)
        Me.grdJobs.Name = "grdJobs"
        '
        '
        '
        Me.grdJobs.NewRecordCommand.IsEnabled = False
        Me.grdJobs.NewRecordCommand.IsVisible = False
        Me.grdJobs.ShowButtonsPanel = False
        Me.grdJobs.ShowRightClickMenu = False
        Me.grdJobs.Size = New System.Drawing.Size(698, 422)
        Me.grdJobs.SizeColumnstoFitGrid = True
        Me.grdJobs.TabIndex = 9
        '
        '
        '
        Me.grdJobs.ViewDetailsCommand.IsEnabled = False
        Me.grdJobs.ViewDetailsCommand.IsVisible = False
        '
        '
        '
        Me.grdJobs.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdJobs.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdJobs.ViewSettingsCommand.AllowFiltering = False
        Me.grdJobs.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdJobs.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdJobs.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdJobs.ViewSettingsCommand.AllowSorting = False
        Me.grdJobs.ViewSettingsCommand.IsEnabled = False
        Me.grdJobs.ViewSettingsCommand.IsVisible = False
        Me.grdJobs.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'FENSALIXTroubleshooterWizard_PickTroubleshooterJobStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grdJobs)
        Me.Name = "FENSALIXTroubleshooterWizard_PickTroubleshooterJobStep"
        Me.StepName = "Pick Troubleshooter To Run"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdJobs As FENSALIXWinDataGrid

End Class
