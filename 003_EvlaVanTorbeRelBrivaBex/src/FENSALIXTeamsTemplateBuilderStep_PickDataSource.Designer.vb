<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXTeamsTemplateBuilderStep_PickDataSource
    Inherits BrivaBex.FENSALIXBaseTeamsTemplateBuilderWizardStep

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
        Me.components = New System.ComponentModel.Container()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.cboDataSourceID = New FENSALIXMultiColumnComboSearchable()
        Me.lblTemplateType = New System.Windows.Forms.Label()
        Me.cboTemplateTypeID = New FENSALIXMultiColumnComboSearchable()
        Me.txtDataSourceDescription = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblDataSourceDescription = New System.Windows.Forms.Label()
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.btnMaintainDataSource = New FENSALIXButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FensalixRequiredFieldIcon1 = New FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredIconTemplateType = New FENSALIXRequiredFieldIcon()
        Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldTemplateName = New FENSALIXField()
        Me.fldAutoCreate = New FENSALIXField()
        Me.chkPreview = New FENSALIXCheckBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.iconPreviewTooltip = New FENSALIXTooltip()
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField = New FENSALIXField()
        Me.pnlDataSourceFilter = New FENSALIXDataSourceFilter()
        CType(Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDataSource
        '
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(20, 11)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(82, 20)
        Me.lblDataSource.TabIndex = 1
        Me.lblDataSource.Text = "Data Source:"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.AcceptsReturn = True
        Me.cboDataSourceID.AcceptsTab = True
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourceID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Combo
        Me.cboDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataSourceID.Location = New System.Drawing.Point(156, 11)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.Size = New System.Drawing.Size(436, 21)
        Me.cboDataSourceID.TabIndex = 1
        '
        'lblTemplateType
        '
        Me.lblTemplateType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplateType.Location = New System.Drawing.Point(21, 124)
        Me.lblTemplateType.Name = "lblTemplateType"
        Me.lblTemplateType.Size = New System.Drawing.Size(110, 20)
        Me.lblTemplateType.TabIndex = 31
        Me.lblTemplateType.Text = "Template Type:"
        Me.lblTemplateType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTemplateTypeID
        '
        Me.cboTemplateTypeID.AcceptsReturn = True
        Me.cboTemplateTypeID.AcceptsTab = True
        Me.cboTemplateTypeID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Combo
        Me.cboTemplateTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTemplateTypeID.Location = New System.Drawing.Point(156, 124)
        Me.cboTemplateTypeID.Name = "cboTemplateTypeID"
        Me.cboTemplateTypeID.Size = New System.Drawing.Size(177, 21)
        Me.cboTemplateTypeID.TabIndex = 6
        '
        'txtDataSourceDescription
        '
        Me.txtDataSourceDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceDescription.BackColor = System.Drawing.SystemColors.Control
        Me.txtDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSourceDescription.Location = New System.Drawing.Point(156, 39)
        Me.txtDataSourceDescription.Multiline = True
        Me.txtDataSourceDescription.Name = "txtDataSourceDescription"
        Me.txtDataSourceDescription.ReadOnly = True
        Me.txtDataSourceDescription.Size = New System.Drawing.Size(436, 52)
        Me.txtDataSourceDescription.TabIndex = 6
        '
        'lblDataSourceDescription
        '
        Me.lblDataSourceDescription.AutoSize = True
        Me.lblDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceDescription.Location = New System.Drawing.Point(21, 39)
        Me.lblDataSourceDescription.Name = "lblDataSourceDescription"
        Me.lblDataSourceDescription.Size = New System.Drawing.Size(64, 13)
        Me.lblDataSourceDescription.TabIndex = 5
        Me.lblDataSourceDescription.Text = "Description:"
        Me.lblDataSourceDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(623, 6)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(88, 32)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "B&rowse Data..."
        Me.btnBrowse.ToolTipText = "Browse Selected Data Source"
        '
        'btnMaintainDataSource
        '
        Me.btnMaintainDataSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMaintainDataSource.Location = New System.Drawing.Point(593, 11)
        Me.btnMaintainDataSource.Name = "btnMaintainDataSource"
        Me.btnMaintainDataSource.Size = New System.Drawing.Size(24, 21)
        Me.btnMaintainDataSource.StandardButtonSize = StandardButtonSize.Custom
        Me.btnMaintainDataSource.TabIndex = 2
        Me.btnMaintainDataSource.Text = "..."
        Me.btnMaintainDataSource.ToolTipText = "Maintain Data Source data"
        Me.btnMaintainDataSource.Visible = False
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(145, 16)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 9
        '
        'FensalixRequiredIconTemplateType
        '
        Me.FensalixRequiredIconTemplateType.Location = New System.Drawing.Point(145, 129)
        Me.FensalixRequiredIconTemplateType.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredIconTemplateType.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredIconTemplateType.Name = "FensalixRequiredIconTemplateType"
        Me.FensalixRequiredIconTemplateType.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredIconTemplateType.TabIndex = 30
        '
        'FENSALIX_AzureAD_DataSourceDataTableBindingSource
        '
        Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.FENSALIX_AzureAD_DataSourceDataTable)
        '
        'fldTemplateName
        '
        Me.fldTemplateName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldTemplateName.AutoWidth = False
        Me.fldTemplateName.CustomDataControlTooltipTextShowIcon = True
        Me.fldTemplateName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, "TemplateName", True))
        Me.fldTemplateName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTemplateName.LabelWidth = 135
        Me.fldTemplateName.Location = New System.Drawing.Point(21, 97)
        Me.fldTemplateName.Name = "fldTemplateName"
        Me.fldTemplateName.Size = New System.Drawing.Size(595, 21)
        Me.fldTemplateName.SpellCheckingOverride = True
        Me.fldTemplateName.TabIndex = 4
        '
        'fldAutoCreate
        '
        Me.fldAutoCreate.CustomDataControlTooltipTextShowIcon = True
        Me.fldAutoCreate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, "AutoCreate", True))
        Me.fldAutoCreate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldAutoCreate.LabelWidth = 135
        Me.fldAutoCreate.Location = New System.Drawing.Point(21, 152)
        Me.fldAutoCreate.Name = "fldAutoCreate"
        Me.fldAutoCreate.Size = New System.Drawing.Size(168, 21)
        Me.fldAutoCreate.TabIndex = 5
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(156, 178)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(21, 18)
        Me.chkPreview.TabIndex = 27
        Me.chkPreview.ToolTipText = "Preview"
        '
        'lblPreview
        '
        Me.lblPreview.AutoSize = True
        Me.lblPreview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.Location = New System.Drawing.Point(22, 178)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(83, 13)
        Me.lblPreview.TabIndex = 28
        Me.lblPreview.Text = "Preview Teams:"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'iconPreviewTooltip
        '
        Me.iconPreviewTooltip.AutoSize = True
        Me.iconPreviewTooltip.BackColor = System.Drawing.Color.Transparent
        Me.iconPreviewTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.iconPreviewTooltip.Location = New System.Drawing.Point(171, 179)
        Me.iconPreviewTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.iconPreviewTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.iconPreviewTooltip.Name = "iconPreviewTooltip"
        Me.iconPreviewTooltip.Size = New System.Drawing.Size(18, 18)
        Me.iconPreviewTooltip.TabIndex = 29
        Me.iconPreviewTooltip.Tooltip = "Enables Preview Step before Final Step. This will be ticked by default, but User " &
    "can tick/untick as per their preference."
        '
        'FilterTeamsBasedOnFirstDataSourceFensalixField
        '
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.CaptionOverride = "Top Level Filter"
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.ColumnNameForBinding = "FilterTeamsBasedOnFirstDataSource"
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.LabelWidth = 135
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.Location = New System.Drawing.Point(21, 199)
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.Name = "FilterTeamsBasedOnFirstDataSourceFensalixField"
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.Size = New System.Drawing.Size(168, 21)
        Me.FilterTeamsBasedOnFirstDataSourceFensalixField.TabIndex = 32
        '
        'pnlDataSourceFilter
        '
        Me.pnlDataSourceFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceFilter.CaptionOverride = Nothing
        Me.pnlDataSourceFilter.Location = New System.Drawing.Point(21, 227)
        Me.pnlDataSourceFilter.Name = "pnlDataSourceFilter"
        Me.pnlDataSourceFilter.Size = New System.Drawing.Size(690, 181)
        Me.pnlDataSourceFilter.TabIndex = 33
        '
        'FENSALIXTeamsTemplateBuilderStep_PickDataSource
        '
        Me.Controls.Add(Me.pnlDataSourceFilter)
        Me.Controls.Add(Me.FilterTeamsBasedOnFirstDataSourceFensalixField)
        Me.Controls.Add(Me.iconPreviewTooltip)
        Me.Controls.Add(Me.lblPreview)
        Me.Controls.Add(Me.chkPreview)
        Me.Controls.Add(Me.fldAutoCreate)
        Me.Controls.Add(Me.fldTemplateName)
        Me.Controls.Add(Me.FensalixRequiredIconTemplateType)
        Me.Controls.Add(Me.cboTemplateTypeID)
        Me.Controls.Add(Me.lblTemplateType)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.btnMaintainDataSource)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.lblDataSourceDescription)
        Me.Controls.Add(Me.txtDataSourceDescription)
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.lblDataSource)
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_PickDataSource"
        Me.Size = New System.Drawing.Size(714, 426)
        Me.StepDescription = "Select a data source for your Teams."
        Me.StepName = "Data Source"
        CType(Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDataSource As Label
    Friend WithEvents lblTemplateType As Label
    Friend WithEvents cboDataSourceID As FENSALIXMultiColumnComboSearchable
    Friend WithEvents cboTemplateTypeID As FENSALIXMultiColumnComboSearchable
    Friend WithEvents txtDataSourceDescription As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblDataSourceDescription As Label
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnMaintainDataSource As FENSALIXButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredIconTemplateType As FENSALIXRequiredFieldIcon
    Friend WithEvents FENSALIX_AzureAD_DataSourceDataTableBindingSource As BindingSource
    Friend WithEvents fldTemplateName As FENSALIXField
    Friend WithEvents fldAutoCreate As FENSALIXField
    Friend WithEvents chkPreview As FENSALIXCheckBox
    Friend WithEvents lblPreview As Label
    Friend WithEvents iconPreviewTooltip As FENSALIXTooltip
    Friend WithEvents FilterTeamsBasedOnFirstDataSourceFensalixField As FENSALIXField
    Friend WithEvents pnlDataSourceFilter As FENSALIXDataSourceFilter
End Class
