<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDeveloperContextPanel
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseContextPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites7 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites8 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.btnSave = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ScreenNameCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_ScreenDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpScreenDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.TypeCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ScreenCaptionCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grdAlternateDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblAdditional = New System.Windows.Forms.Label()
        Me.lblNoScreenWarning = New System.Windows.Forms.Label()
        Me.IsPrimaryCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DataSourceIDCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CccGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.CccTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        CType(Me.CCC_ScreenDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpScreenDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScreenDetails.SuspendLayout()
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(121, 445)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(96, 32)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Tag = ControlExtensionProperites1
        Me.btnSave.Text = "Update"
        '
        'ScreenNameCccField
        '
        Me.ScreenNameCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenNameCccField.AutoWidth = False
        Me.ScreenNameCccField.CaptionOverride = "Name"
        Me.ScreenNameCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ScreenDataTableBindingSource, "ScreenName", True))
        Me.ScreenNameCccField.LabelWidth = 80
        Me.ScreenNameCccField.Location = New System.Drawing.Point(3, 20)
        Me.ScreenNameCccField.Name = "ScreenNameCccField"
        Me.ScreenNameCccField.Size = New System.Drawing.Size(211, 21)
        Me.ScreenNameCccField.TabIndex = 1
        Me.ScreenNameCccField.Tag = ControlExtensionProperites2
        '
        'CCC_ScreenDataTableBindingSource
        '
        Me.CCC_ScreenDataTableBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_ScreenDataTable)
        '
        'grpScreenDetails
        '
        Me.grpScreenDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScreenDetails.BindableValue = Nothing
        Me.grpScreenDetails.Controls.Add(Me.TypeCccField)
        Me.grpScreenDetails.Controls.Add(Me.ScreenCaptionCccField)
        Me.grpScreenDetails.Controls.Add(Me.ScreenNameCccField)
        Me.grpScreenDetails.Location = New System.Drawing.Point(2, 0)
        Me.grpScreenDetails.Name = "grpScreenDetails"
        Me.grpScreenDetails.Size = New System.Drawing.Size(217, 102)
        Me.grpScreenDetails.TabIndex = 2
        Me.grpScreenDetails.Tag = ControlExtensionProperites3
        Me.grpScreenDetails.Text = "Screen"
        '
        'TypeCccField
        '
        Me.TypeCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeCccField.AutoWidth = False
        Me.TypeCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ScreenDataTableBindingSource, "Type", True))
        Me.TypeCccField.LabelWidth = 80
        Me.TypeCccField.Location = New System.Drawing.Point(3, 74)
        Me.TypeCccField.Name = "TypeCccField"
        Me.TypeCccField.Size = New System.Drawing.Size(211, 21)
        Me.TypeCccField.TabIndex = 5
        Me.TypeCccField.Tag = ControlExtensionProperites4
        '
        'ScreenCaptionCccField
        '
        Me.ScreenCaptionCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenCaptionCccField.AutoWidth = False
        Me.ScreenCaptionCccField.CaptionOverride = "Caption"
        Me.ScreenCaptionCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ScreenDataTableBindingSource, "ScreenCaption", True))
        Me.ScreenCaptionCccField.LabelWidth = 80
        Me.ScreenCaptionCccField.Location = New System.Drawing.Point(3, 47)
        Me.ScreenCaptionCccField.Name = "ScreenCaptionCccField"
        Me.ScreenCaptionCccField.Size = New System.Drawing.Size(211, 21)
        Me.ScreenCaptionCccField.TabIndex = 2
        Me.ScreenCaptionCccField.Tag = ControlExtensionProperites5
        '
        'grdAlternateDataSources
        '
        Me.grdAlternateDataSources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAlternateDataSources.BackColor = System.Drawing.Color.Transparent
        Me.grdAlternateDataSources.BulkUpdatesCommand.IsVisible = False
        Me.grdAlternateDataSources.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAlternateDataSources.ExportToExcelCommand.IsVisible = False
        Me.grdAlternateDataSources.Location = New System.Drawing.Point(3, 203)
        Me.grdAlternateDataSources.Name = "grdAlternateDataSources"
        Me.grdAlternateDataSources.NewRecordCommand.DataEntryFormName = "CCCScreenAlternateDataSourceDetailsForm"
        Me.grdAlternateDataSources.Size = New System.Drawing.Size(214, 219)
        Me.grdAlternateDataSources.SizeColumnstoFitGrid = True
        Me.grdAlternateDataSources.TabIndex = 3
        Me.grdAlternateDataSources.ViewDetailsCommand.DataEntryFormName = "CCCScreenAlternateDataSourceDetailsForm"
        Me.grdAlternateDataSources.ViewDetailsCommand.IsVisible = False
        Me.grdAlternateDataSources.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAlternateDataSources.ViewSettingsCommand.IsVisible = False
        '
        'lblAdditional
        '
        Me.lblAdditional.AutoSize = True
        Me.lblAdditional.Location = New System.Drawing.Point(3, 187)
        Me.lblAdditional.Name = "lblAdditional"
        Me.lblAdditional.Size = New System.Drawing.Size(121, 13)
        Me.lblAdditional.TabIndex = 4
        Me.lblAdditional.Text = "Additional Data Sources"
        '
        'lblNoScreenWarning
        '
        Me.lblNoScreenWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoScreenWarning.ForeColor = System.Drawing.Color.Red
        Me.lblNoScreenWarning.Location = New System.Drawing.Point(5, 448)
        Me.lblNoScreenWarning.Name = "lblNoScreenWarning"
        Me.lblNoScreenWarning.Size = New System.Drawing.Size(112, 27)
        Me.lblNoScreenWarning.TabIndex = 5
        Me.lblNoScreenWarning.Text = "No Screen Record Found"
        '
        'IsPrimaryCccField
        '
        Me.IsPrimaryCccField.AutoWidth = False
        Me.IsPrimaryCccField.CaptionOverride = "Is Primary?"
        Me.IsPrimaryCccField.CustomDataControlTooltipTextShowIcon = True
        Me.IsPrimaryCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ScreenDataTableBindingSource, "IsPrimaryScreen", True))
        Me.IsPrimaryCccField.LabelWidth = 80
        Me.IsPrimaryCccField.Location = New System.Drawing.Point(3, 47)
        Me.IsPrimaryCccField.Name = "IsPrimaryCccField"
        Me.IsPrimaryCccField.Size = New System.Drawing.Size(116, 21)
        Me.IsPrimaryCccField.TabIndex = 9
        Me.IsPrimaryCccField.Tag = ControlExtensionProperites6
        '
        'DataSourceIDCccField
        '
        Me.DataSourceIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceIDCccField.AutoWidth = False
        Me.DataSourceIDCccField.CaptionOverride = "Data Source"
        Me.DataSourceIDCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ScreenDataTableBindingSource, "MainDataSourceID", True))
        Me.DataSourceIDCccField.LabelWidth = 80
        Me.DataSourceIDCccField.Location = New System.Drawing.Point(3, 20)
        Me.DataSourceIDCccField.Name = "DataSourceIDCccField"
        Me.DataSourceIDCccField.Size = New System.Drawing.Size(211, 21)
        Me.DataSourceIDCccField.TabIndex = 8
        Me.DataSourceIDCccField.Tag = ControlExtensionProperites7
        '
        'CccGroupBox1
        '
        Me.CccGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccGroupBox1.BindableValue = Nothing
        Me.CccGroupBox1.Controls.Add(Me.DataSourceIDCccField)
        Me.CccGroupBox1.Controls.Add(Me.IsPrimaryCccField)
        Me.CccGroupBox1.Location = New System.Drawing.Point(2, 106)
        Me.CccGroupBox1.Name = "CccGroupBox1"
        Me.CccGroupBox1.Size = New System.Drawing.Size(217, 75)
        Me.CccGroupBox1.TabIndex = 11
        Me.CccGroupBox1.Tag = ControlExtensionProperites8
        Me.CccGroupBox1.Text = "Main Data Source"
        '
        'CccTooltip1
        '
        Me.CccTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CccTooltip1.Location = New System.Drawing.Point(126, 184)
        Me.CccTooltip1.Name = "CccTooltip1"
        Me.CccTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.TabIndex = 12
        Me.CccTooltip1.Tooltip = "Additional data sources are other data sources that can be viewed/edited on this " &
    "screen."
        '
        'CCCDeveloperContextPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CccTooltip1)
        Me.Controls.Add(Me.CccGroupBox1)
        Me.Controls.Add(Me.lblNoScreenWarning)
        Me.Controls.Add(Me.lblAdditional)
        Me.Controls.Add(Me.grdAlternateDataSources)
        Me.Controls.Add(Me.grpScreenDetails)
        Me.Controls.Add(Me.btnSave)
        Me.Name = "CCCDeveloperContextPanel"
        Me.Size = New System.Drawing.Size(220, 480)
        CType(Me.CCC_ScreenDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpScreenDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScreenDetails.ResumeLayout(False)
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As CCCButton
    Friend WithEvents ScreenNameCccField As CCCField
    Friend WithEvents grpScreenDetails As CCCGroupBox
    Friend WithEvents CCC_ScreenDataTableBindingSource As BindingSource
    Friend WithEvents TypeCccField As CCCField
    Friend WithEvents ScreenCaptionCccField As CCCField
    Friend WithEvents grdAlternateDataSources As CCCWinDataGrid
    Friend WithEvents lblAdditional As Label
    Friend WithEvents lblNoScreenWarning As Label
    Friend WithEvents IsPrimaryCccField As CCCField
    Friend WithEvents DataSourceIDCccField As CCCField
    Friend WithEvents CccGroupBox1 As CCCGroupBox
    Friend WithEvents CccTooltip1 As CCCTooltip
End Class
