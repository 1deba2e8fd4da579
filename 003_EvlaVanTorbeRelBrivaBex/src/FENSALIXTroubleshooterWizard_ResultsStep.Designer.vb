<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTroubleshooterWizard_ResultsStep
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
        Me.grdResults = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.grpAdditionalAdvice = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtAdditionalAdvice = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        CType(Me.grpAdditionalAdvice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdditionalAdvice.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdResults
        '
        Me.grdResults.AllowEdit = False
        Me.grdResults.AllowFindPanel = False
        Me.grdResults.AllowListDragDrop = False
        Me.grdResults.AllowMultiSelect = False
        Me.grdResults.AllowSearchPanel = False
        Me.grdResults.AllowSelectAll = False
        Me.grdResults.AllowUserToShowOrHideFindPanel = False
        Me.grdResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdResults.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.grdResults.BulkUpdatesCommand.IsEnabled = False
        Me.grdResults.BulkUpdatesCommand.IsVisible = False
        Me.grdResults.DeleteCommand.IsEnabled = False
        Me.grdResults.DeleteCommand.IsVisible = False
        Me.grdResults.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdResults.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdResults.ExportToExcelCommand.IsEnabled = False
        Me.grdResults.ExportToExcelCommand.IsVisible = False
        Me.grdResults.InitialRowLoadLimit = 0
        Me.grdResults.Location = New System.Drawing.Point(3, 3)
        Me.grdResults.Name = "grdResults"
        '
        '
        '
        Me.grdResults.NewRecordCommand.IsEnabled = False
        Me.grdResults.NewRecordCommand.IsVisible = False
        Me.grdResults.ShowButtonsPanel = False
        Me.grdResults.ShowRightClickMenu = False
        Me.grdResults.Size = New System.Drawing.Size(698, 202)
        Me.grdResults.SizeColumnstoFitGrid = True
        Me.grdResults.TabIndex = 10
        '
        '
        '
        Me.grdResults.ViewDetailsCommand.IsEnabled = False
        Me.grdResults.ViewDetailsCommand.IsVisible = False
        '
        '
        '
        Me.grdResults.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdResults.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdResults.ViewSettingsCommand.AllowFiltering = False
        Me.grdResults.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdResults.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdResults.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdResults.ViewSettingsCommand.AllowSorting = False
        Me.grdResults.ViewSettingsCommand.IsEnabled = False
        Me.grdResults.ViewSettingsCommand.IsVisible = False
        Me.grdResults.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'grpAdditionalAdvice
        '
        Me.grpAdditionalAdvice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdditionalAdvice.BindableValue = Nothing
        Me.grpAdditionalAdvice.Controls.Add(Me.txtAdditionalAdvice)
        Me.grpAdditionalAdvice.Location = New System.Drawing.Point(3, 211)
        Me.grpAdditionalAdvice.Name = "grpAdditionalAdvice"
        Me.grpAdditionalAdvice.Size = New System.Drawing.Size(698, 214)
        Me.grpAdditionalAdvice.TabIndex = 11
        Me.grpAdditionalAdvice.Text = "Additional Advice"
        '
        'txtAdditionalAdvice
        '
        Me.txtAdditionalAdvice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdditionalAdvice.Location = New System.Drawing.Point(6, 20)
        Me.txtAdditionalAdvice.Multiline = True
        Me.txtAdditionalAdvice.Name = "txtAdditionalAdvice"
        Me.txtAdditionalAdvice.ReadOnly = True
        Me.txtAdditionalAdvice.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAdditionalAdvice.Size = New System.Drawing.Size(686, 188)
        Me.txtAdditionalAdvice.TabIndex = 0
        '
        'FENSALIXTroubleshooterWizard_ResultsStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpAdditionalAdvice)
        Me.Controls.Add(Me.grdResults)
        Me.Name = "FENSALIXTroubleshooterWizard_ResultsStep"
        Me.StepDescription = "Shows the results from the troubleshooter"
        Me.StepName = "Results"
        CType(Me.grpAdditionalAdvice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdditionalAdvice.ResumeLayout(False)
        Me.grpAdditionalAdvice.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdResults As FENSALIXWinDataGrid
    Friend WithEvents grpAdditionalAdvice As FENSALIXGroupBox
    Friend WithEvents txtAdditionalAdvice As FENSALIXEditBox
End Class
