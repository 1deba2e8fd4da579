<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilderStep_ImportBehaviour
    Inherits FENSALIXBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtBehaviourDescription = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboImportBehaviour = New Janus.Windows.EditControls.UIComboBox()
        Me.lblImportBehaviour = New System.Windows.Forms.Label()
        Me.grpOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkImportInBatches = New Janus.Windows.EditControls.UICheckBox()
        Me.chkAllowPreview = New Janus.Windows.EditControls.UICheckBox()
        Me.chkAllowUserToChangeImportBehaviour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpImportBehaviour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.tlpBehaviour = New System.Windows.Forms.TableLayoutPanel()
        Me.FensalixAllocateUnallocateBehaviour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.grdSelected = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.grdAvailable = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.grpImportBehaviour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportBehaviour.SuspendLayout()
        Me.tlpBehaviour.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBehaviourDescription
        '
        Me.txtBehaviourDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBehaviourDescription.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtBehaviourDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBehaviourDescription.Location = New System.Drawing.Point(6, 183)
        Me.txtBehaviourDescription.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.txtBehaviourDescription.Multiline = True
        Me.txtBehaviourDescription.Name = "txtBehaviourDescription"
        Me.txtBehaviourDescription.ReadOnly = True
        Me.txtBehaviourDescription.Size = New System.Drawing.Size(679, 51)
        Me.txtBehaviourDescription.TabIndex = 3
        '
        'cboImportBehaviour
        '
        Me.cboImportBehaviour.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboImportBehaviour.Location = New System.Drawing.Point(108, 20)
        Me.cboImportBehaviour.Name = "cboImportBehaviour"
        Me.cboImportBehaviour.Size = New System.Drawing.Size(146, 21)
        Me.cboImportBehaviour.TabIndex = 1
        '
        'lblImportBehaviour
        '
        Me.lblImportBehaviour.AutoSize = True
        Me.lblImportBehaviour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportBehaviour.Location = New System.Drawing.Point(8, 25)
        Me.lblImportBehaviour.Name = "lblImportBehaviour"
        Me.lblImportBehaviour.Size = New System.Drawing.Size(94, 13)
        Me.lblImportBehaviour.TabIndex = 0
        Me.lblImportBehaviour.Text = "Import Behaviour:"
        Me.lblImportBehaviour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpOptions
        '
        Me.grpOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptions.Controls.Add(Me.chkImportInBatches)
        Me.grpOptions.Controls.Add(Me.chkAllowPreview)
        Me.grpOptions.Location = New System.Drawing.Point(7, 249)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(691, 45)
        Me.grpOptions.TabIndex = 4
        Me.grpOptions.Text = "Import Options"
        '
        'chkImportInBatches
        '
        Me.chkImportInBatches.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkImportInBatches.Location = New System.Drawing.Point(6, 22)
        Me.chkImportInBatches.Name = "chkImportInBatches"
        Me.chkImportInBatches.Size = New System.Drawing.Size(146, 17)
        Me.chkImportInBatches.TabIndex = 0
        Me.chkImportInBatches.Text = "Import data in batches"
        '
        'chkAllowPreview
        '
        Me.chkAllowPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllowPreview.Location = New System.Drawing.Point(158, 23)
        Me.chkAllowPreview.Name = "chkAllowPreview"
        Me.chkAllowPreview.Size = New System.Drawing.Size(169, 16)
        Me.chkAllowPreview.TabIndex = 1
        Me.chkAllowPreview.Text = "Preview Data before Saving"
        '
        'chkAllowUserToChangeImportBehaviour
        '
        Me.chkAllowUserToChangeImportBehaviour.Location = New System.Drawing.Point(11, 47)
        Me.chkAllowUserToChangeImportBehaviour.Name = "chkAllowUserToChangeImportBehaviour"
        Me.chkAllowUserToChangeImportBehaviour.Size = New System.Drawing.Size(218, 23)
        Me.chkAllowUserToChangeImportBehaviour.TabIndex = 2
        Me.chkAllowUserToChangeImportBehaviour.Text = "Allow User To Change Import Behaviour"
        '
        'grpImportBehaviour
        '
        Me.grpImportBehaviour.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImportBehaviour.BindableValue = Nothing
        Me.grpImportBehaviour.Controls.Add(Me.tlpBehaviour)
        Me.grpImportBehaviour.Controls.Add(Me.cboImportBehaviour)
        Me.grpImportBehaviour.Controls.Add(Me.chkAllowUserToChangeImportBehaviour)
        Me.grpImportBehaviour.Controls.Add(Me.lblImportBehaviour)
        Me.grpImportBehaviour.Controls.Add(Me.txtBehaviourDescription)
        Me.grpImportBehaviour.Location = New System.Drawing.Point(7, 3)
        Me.grpImportBehaviour.Name = "grpImportBehaviour"
        Me.grpImportBehaviour.Size = New System.Drawing.Size(691, 240)
        Me.grpImportBehaviour.TabIndex = 5
        Me.grpImportBehaviour.Text = "Import Behaviour"
        '
        'tlpBehaviour
        '
        Me.tlpBehaviour.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tlpBehaviour.ColumnCount = 3
        Me.tlpBehaviour.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBehaviour.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpBehaviour.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBehaviour.Controls.Add(Me.FensalixAllocateUnallocateBehaviour, 1, 0)
        Me.tlpBehaviour.Controls.Add(Me.grdSelected, 2, 0)
        Me.tlpBehaviour.Controls.Add(Me.grdAvailable, 0, 0)
        Me.tlpBehaviour.Location = New System.Drawing.Point(6, 77)
        Me.tlpBehaviour.Name = "tlpBehaviour"
        Me.tlpBehaviour.RowCount = 1
        Me.tlpBehaviour.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBehaviour.Size = New System.Drawing.Size(679, 100)
        Me.tlpBehaviour.TabIndex = 4
        '
        'FensalixAllocateUnallocateBehaviour
        '
        Me.FensalixAllocateUnallocateBehaviour.BackColor = System.Drawing.Color.Transparent
        Me.FensalixAllocateUnallocateBehaviour.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixAllocateUnallocateBehaviour.Location = New System.Drawing.Point(326, 3)
        Me.FensalixAllocateUnallocateBehaviour.MaximumSize = New System.Drawing.Size(26, 52)
        Me.FensalixAllocateUnallocateBehaviour.MinimumSize = New System.Drawing.Size(26, 52)
        Me.FensalixAllocateUnallocateBehaviour.Name = "FensalixAllocateUnallocateBehaviour"
        Me.FensalixAllocateUnallocateBehaviour.Size = New System.Drawing.Size(26, 52)
        Me.FensalixAllocateUnallocateBehaviour.TabIndex = 6
        '
        'grdSelected
        '
        Me.grdSelected.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdSelected.AllowFindPanel = False
        Me.grdSelected.BackColor = System.Drawing.Color.Transparent
        Me.grdSelected.BulkUpdatesCommand.IsEnabled = False
        Me.grdSelected.BulkUpdatesCommand.IsVisible = False
        Me.grdSelected.DeleteCommand.IsEnabled = False
        Me.grdSelected.DeleteCommand.IsVisible = False
        Me.grdSelected.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSelected.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSelected.ExportToExcelCommand.IsEnabled = False
        Me.grdSelected.ExportToExcelCommand.IsVisible = False
        Me.grdSelected.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSelected.Location = New System.Drawing.Point(358, 3)
        Me.grdSelected.Name = "grdSelected"
        Me.grdSelected.NewRecordCommand.IsEnabled = False
        Me.grdSelected.NewRecordCommand.IsVisible = False
        Me.grdSelected.ShowButtonsPanel = False
        Me.grdSelected.Size = New System.Drawing.Size(318, 94)
        Me.grdSelected.SizeColumnstoFitGrid = True
        Me.grdSelected.TabIndex = 5
        Me.grdSelected.ViewDetailsCommand.IsEnabled = False
        Me.grdSelected.ViewDetailsCommand.IsVisible = False
        Me.grdSelected.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSelected.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSelected.ViewSettingsCommand.AllowFiltering = False
        Me.grdSelected.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSelected.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSelected.ViewSettingsCommand.AllowSorting = False
        Me.grdSelected.ViewSettingsCommand.IsEnabled = False
        Me.grdSelected.ViewSettingsCommand.IsVisible = False
        '
        'grdAvailable
        '
        Me.grdAvailable.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdAvailable.AllowFindPanel = False
        Me.grdAvailable.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailable.BulkUpdatesCommand.IsEnabled = False
        Me.grdAvailable.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailable.DeleteCommand.IsEnabled = False
        Me.grdAvailable.DeleteCommand.IsVisible = False
        Me.grdAvailable.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAvailable.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAvailable.ExportToExcelCommand.IsEnabled = False
        Me.grdAvailable.ExportToExcelCommand.IsVisible = False
        Me.grdAvailable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailable.Location = New System.Drawing.Point(3, 3)
        Me.grdAvailable.Name = "grdAvailable"
        Me.grdAvailable.NewRecordCommand.IsEnabled = False
        Me.grdAvailable.NewRecordCommand.IsVisible = False
        Me.grdAvailable.ShowButtonsPanel = False
        Me.grdAvailable.Size = New System.Drawing.Size(317, 94)
        Me.grdAvailable.SizeColumnstoFitGrid = True
        Me.grdAvailable.TabIndex = 4
        Me.grdAvailable.ViewDetailsCommand.IsEnabled = False
        Me.grdAvailable.ViewDetailsCommand.IsVisible = False
        Me.grdAvailable.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailable.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdAvailable.ViewSettingsCommand.AllowFiltering = False
        Me.grdAvailable.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailable.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdAvailable.ViewSettingsCommand.AllowSorting = False
        Me.grdAvailable.ViewSettingsCommand.IsEnabled = False
        Me.grdAvailable.ViewSettingsCommand.IsVisible = False
        '
        'FENSALIXImportDefinitionBuilderStep_ImportBehaviour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpImportBehaviour)
        Me.Controls.Add(Me.grpOptions)
        Me.Name = "FENSALIXImportDefinitionBuilderStep_ImportBehaviour"
        Me.StepDescription = "Select the import behaviour applicable to the import"
        Me.StepName = "Select Import Behaviour"
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.grpImportBehaviour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportBehaviour.ResumeLayout(False)
        Me.grpImportBehaviour.PerformLayout()
        Me.tlpBehaviour.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtBehaviourDescription As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboImportBehaviour As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblImportBehaviour As System.Windows.Forms.Label
    Friend WithEvents grpOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkImportInBatches As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkAllowPreview As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkAllowUserToChangeImportBehaviour As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents grpImportBehaviour As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents grdAvailable As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents grdSelected As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents FensalixAllocateUnallocateBehaviour As EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate
    Friend WithEvents tlpBehaviour As System.Windows.Forms.TableLayoutPanel
End Class
