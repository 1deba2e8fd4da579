<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCFieldLayoutFieldDetails
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_FieldLayoutFieldRow, TorbeRel.VallaDor.CCCFieldLayoutDataSet)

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
        Dim CCCExtension1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension2 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension3 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension4 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension5 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension6 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim CCCExtension7 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.DataSourceIDCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FieldOrderCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.KeepOnPreviousLineCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsRequiredFieldCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsReadOnlyFieldCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpDataSourceColumnOverride = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.grpWidthType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optWidthAuto = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optWidth100 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.OverrideCaptionCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optTypeIsSpace = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTypeIsField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblDataSourceColumnName = New System.Windows.Forms.Label()
        Me.cboDataSourceColumnName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnComboNew()
        Me.TabNameCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.grpDataSourceColumnOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSourceColumnOverride.SuspendLayout()
        CType(Me.grpWidthType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWidthType.SuspendLayout()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 365)
        Me.DetailsToolbar.Size = New System.Drawing.Size(497, 38)
        '
        'DataSourceIDCccField
        '
        Me.DataSourceIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceIDCccField.ColumnNameForBinding = "DataSourceID"
        Me.DataSourceIDCccField.IsRequiredFieldOverride = True
        Me.DataSourceIDCccField.Location = New System.Drawing.Point(6, 138)
        Me.DataSourceIDCccField.Name = "DataSourceIDCccField"
        Me.DataSourceIDCccField.Size = New System.Drawing.Size(491, 23)
        Me.DataSourceIDCccField.TabIndex = 1001
        Me.DataSourceIDCccField.Tag = CCCExtension1
        '
        'FieldOrderCccField
        '
        Me.FieldOrderCccField.ColumnNameForBinding = "FieldOrder"
        Me.FieldOrderCccField.Location = New System.Drawing.Point(6, 42)
        Me.FieldOrderCccField.Name = "FieldOrderCccField"
        Me.FieldOrderCccField.Size = New System.Drawing.Size(210, 23)
        Me.FieldOrderCccField.TabIndex = 1003
        Me.FieldOrderCccField.Tag = CCCExtension2
        '
        'KeepOnPreviousLineCccField
        '
        Me.KeepOnPreviousLineCccField.ColumnNameForBinding = "KeepOnPreviousLine"
        Me.KeepOnPreviousLineCccField.Location = New System.Drawing.Point(238, 42)
        Me.KeepOnPreviousLineCccField.Name = "KeepOnPreviousLineCccField"
        Me.KeepOnPreviousLineCccField.Size = New System.Drawing.Size(193, 23)
        Me.KeepOnPreviousLineCccField.TabIndex = 1004
        Me.KeepOnPreviousLineCccField.Tag = CCCExtension3
        '
        'IsRequiredFieldCccField
        '
        Me.IsRequiredFieldCccField.ColumnNameForBinding = "OverrideIsRequiredField"
        Me.IsRequiredFieldCccField.LabelWidth = 155
        Me.IsRequiredFieldCccField.Location = New System.Drawing.Point(6, 20)
        Me.IsRequiredFieldCccField.Name = "IsRequiredFieldCccField"
        Me.IsRequiredFieldCccField.Size = New System.Drawing.Size(193, 23)
        Me.IsRequiredFieldCccField.TabIndex = 1005
        Me.IsRequiredFieldCccField.Tag = CCCExtension4
        '
        'IsReadOnlyFieldCccField
        '
        Me.IsReadOnlyFieldCccField.ColumnNameForBinding = "OverrideIsReadOnlyField"
        Me.IsReadOnlyFieldCccField.LabelWidth = 155
        Me.IsReadOnlyFieldCccField.Location = New System.Drawing.Point(238, 20)
        Me.IsReadOnlyFieldCccField.Name = "IsReadOnlyFieldCccField"
        Me.IsReadOnlyFieldCccField.Size = New System.Drawing.Size(193, 23)
        Me.IsReadOnlyFieldCccField.TabIndex = 1005
        Me.IsReadOnlyFieldCccField.Tag = CCCExtension5
        '
        'grpDataSourceColumnOverride
        '
        Me.grpDataSourceColumnOverride.BindableValue = CType(0, Integer?)
        Me.grpDataSourceColumnOverride.Controls.Add(Me.grpWidthType)
        Me.grpDataSourceColumnOverride.Controls.Add(Me.OverrideCaptionCccField)
        Me.grpDataSourceColumnOverride.Controls.Add(Me.IsRequiredFieldCccField)
        Me.grpDataSourceColumnOverride.Controls.Add(Me.IsReadOnlyFieldCccField)
        Me.grpDataSourceColumnOverride.Location = New System.Drawing.Point(6, 196)
        Me.grpDataSourceColumnOverride.Name = "grpDataSourceColumnOverride"
        Me.grpDataSourceColumnOverride.Size = New System.Drawing.Size(491, 148)
        Me.grpDataSourceColumnOverride.TabIndex = 1007
        Me.grpDataSourceColumnOverride.Text = "Data Source Column Override:"
        '
        'grpWidthType
        '
        Me.grpWidthType.BindableValue = CType(1, Integer?)
        Me.grpWidthType.Controls.Add(Me.optWidthAuto)
        Me.grpWidthType.Controls.Add(Me.optWidth100)
        Me.grpWidthType.Location = New System.Drawing.Point(6, 78)
        Me.grpWidthType.Name = "grpWidthType"
        Me.grpWidthType.Size = New System.Drawing.Size(325, 42)
        Me.grpWidthType.TabIndex = 1009
        Me.grpWidthType.Text = "Field Width"
        '
        'optWidthAuto
        '
        Me.optWidthAuto.AutoSize = True
        Me.optWidthAuto.Location = New System.Drawing.Point(126, 17)
        Me.optWidthAuto.Name = "optWidthAuto"
        Me.optWidthAuto.OptionValue = CType(0, Integer?)
        Me.optWidthAuto.Size = New System.Drawing.Size(182, 18)
        Me.optWidthAuto.TabIndex = 1
        Me.optWidthAuto.Text = "Auto Width (Based on Field Type)"
        '
        'optWidth100
        '
        Me.optWidth100.AutoSize = True
        Me.optWidth100.Checked = True
        Me.optWidth100.Location = New System.Drawing.Point(12, 17)
        Me.optWidth100.Name = "optWidth100"
        Me.optWidth100.OptionValue = CType(1, Integer?)
        Me.optWidth100.Size = New System.Drawing.Size(108, 18)
        Me.optWidth100.TabIndex = 0
        Me.optWidth100.TabStop = True
        Me.optWidth100.Text = "Full Width (100%)"
        '
        'OverrideCaptionCccField
        '
        Me.OverrideCaptionCccField.AutoWidth = False
        Me.OverrideCaptionCccField.ColumnNameForBinding = "OverrideCaption"
        Me.OverrideCaptionCccField.LabelWidth = 155
        Me.OverrideCaptionCccField.Location = New System.Drawing.Point(6, 49)
        Me.OverrideCaptionCccField.Name = "OverrideCaptionCccField"
        Me.OverrideCaptionCccField.Size = New System.Drawing.Size(479, 23)
        Me.OverrideCaptionCccField.TabIndex = 1007
        Me.OverrideCaptionCccField.Tag = CCCExtension6
        '
        'grpType
        '
        Me.grpType.BindableValue = Nothing
        Me.grpType.Controls.Add(Me.optTypeIsSpace)
        Me.grpType.Controls.Add(Me.optTypeIsField)
        Me.grpType.Location = New System.Drawing.Point(6, 81)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(210, 41)
        Me.grpType.TabIndex = 1008
        Me.grpType.Text = "Type"
        '
        'optTypeIsSpace
        '
        Me.optTypeIsSpace.AutoSize = True
        Me.optTypeIsSpace.Location = New System.Drawing.Point(99, 16)
        Me.optTypeIsSpace.Name = "optTypeIsSpace"
        Me.optTypeIsSpace.OptionValue = CType(0, Integer?)
        Me.optTypeIsSpace.Size = New System.Drawing.Size(95, 18)
        Me.optTypeIsSpace.TabIndex = 1
        Me.optTypeIsSpace.Text = "Is Empty Space"
        '
        'optTypeIsField
        '
        Me.optTypeIsField.AutoSize = True
        Me.optTypeIsField.Location = New System.Drawing.Point(12, 16)
        Me.optTypeIsField.Name = "optTypeIsField"
        Me.optTypeIsField.OptionValue = CType(1, Integer?)
        Me.optTypeIsField.Size = New System.Drawing.Size(81, 18)
        Me.optTypeIsField.TabIndex = 0
        Me.optTypeIsField.Text = "Is Data Field"
        '
        'lblDataSourceColumnName
        '
        Me.lblDataSourceColumnName.Location = New System.Drawing.Point(6, 167)
        Me.lblDataSourceColumnName.Name = "lblDataSourceColumnName"
        Me.lblDataSourceColumnName.Size = New System.Drawing.Size(159, 21)
        Me.lblDataSourceColumnName.TabIndex = 1018
        Me.lblDataSourceColumnName.Text = "Data Source Column Name:"
        '
        'cboDataSourceColumnName
        '
        Me.cboDataSourceColumnName.AcceptsReturn = True
        Me.cboDataSourceColumnName.AcceptsTab = True
        Me.cboDataSourceColumnName.AllowLinkedDataSources = False
        Me.cboDataSourceColumnName.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSourceColumnName.Location = New System.Drawing.Point(166, 167)
        Me.cboDataSourceColumnName.Name = "cboDataSourceColumnName"
        Me.cboDataSourceColumnName.SelectedLink = Nothing
        Me.cboDataSourceColumnName.ShowAllColumnsByDefault = False
        Me.cboDataSourceColumnName.Size = New System.Drawing.Size(331, 21)
        Me.cboDataSourceColumnName.TabIndex = 1017
        '
        'TabNameCccField
        '
        Me.TabNameCccField.ColumnNameForBinding = "TabName"
        Me.TabNameCccField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBoxSearchable
        Me.TabNameCccField.CustomDataControlTooltipTextShowIcon = True
        Me.TabNameCccField.KeepNotInListValueOnLeave = True
        Me.TabNameCccField.Location = New System.Drawing.Point(6, 13)
        Me.TabNameCccField.Name = "TabNameCccField"
        Me.TabNameCccField.Size = New System.Drawing.Size(485, 23)
        Me.TabNameCccField.TabIndex = 1019
        Me.TabNameCccField.Tag = CCCExtension7
        '
        'CCCFieldLayoutFieldDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(503, 406)
        Me.Controls.Add(Me.TabNameCccField)
        Me.Controls.Add(Me.lblDataSourceColumnName)
        Me.Controls.Add(Me.cboDataSourceColumnName)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.grpDataSourceColumnOverride)
        Me.Controls.Add(Me.KeepOnPreviousLineCccField)
        Me.Controls.Add(Me.FieldOrderCccField)
        Me.Controls.Add(Me.DataSourceIDCccField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCFieldLayoutFieldDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FieldLayoutFieldDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.DataSourceIDCccField, 0)
        Me.Controls.SetChildIndex(Me.FieldOrderCccField, 0)
        Me.Controls.SetChildIndex(Me.KeepOnPreviousLineCccField, 0)
        Me.Controls.SetChildIndex(Me.grpDataSourceColumnOverride, 0)
        Me.Controls.SetChildIndex(Me.grpType, 0)
        Me.Controls.SetChildIndex(Me.cboDataSourceColumnName, 0)
        Me.Controls.SetChildIndex(Me.lblDataSourceColumnName, 0)
        Me.Controls.SetChildIndex(Me.TabNameCccField, 0)
        CType(Me.grpDataSourceColumnOverride, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSourceColumnOverride.ResumeLayout(False)
        CType(Me.grpWidthType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWidthType.ResumeLayout(False)
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataSourceIDCccField As CCCField
    Friend WithEvents FieldOrderCccField As CCCField
    Friend WithEvents KeepOnPreviousLineCccField As CCCField
    Friend WithEvents IsRequiredFieldCccField As CCCField
    Friend WithEvents IsReadOnlyFieldCccField As CCCField
    Friend WithEvents grpDataSourceColumnOverride As CCCGroupBox
    Friend WithEvents OverrideCaptionCccField As CCCField
    Friend WithEvents grpType As CCCGroupBox
    Friend WithEvents optTypeIsSpace As CCCRadioButton
    Friend WithEvents optTypeIsField As CCCRadioButton
    Friend WithEvents optWidthAuto As CCCRadioButton
    Friend WithEvents grpWidthType As CCCGroupBox
    Friend WithEvents optWidth100 As CCCRadioButton
    Friend WithEvents lblDataSourceColumnName As System.Windows.Forms.Label
    Friend WithEvents cboDataSourceColumnName As CCCAvailableColumnComboNew
    Friend WithEvents TabNameCccField As CCCField
End Class
