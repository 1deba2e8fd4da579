Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXViewSettingsColumnDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_DataView_ColumnRow, FENSALIXDataViewDataSet)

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
        Dim CaptionFENSALIXField_Tag1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ColumnWidthFENSALIXField_Tag2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim UseIndicatorIconFENSALIXField_Tag3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ColumnTotalAggregationTypeIDCCCField_Tag4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim IsFixedFENSALIXField_Tag5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim AutoAdjustFieldWidthFensalixField_Tag6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim IsMultiLineFENSALIXField_Tag7 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.CaptionFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ColumnWidthFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UseIndicatorIconFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ColumnTotalAggregationTypeIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixAvailableColumnComboNew1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnComboNew()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFromCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnFromValue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.AutoAdjustFieldWidthFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixTooltipFromValue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipFromCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.IsMultiLineFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ColumnColumnSets = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 259)
        Me.DetailsToolbar.Size = New System.Drawing.Size(488, 38)
        '
        'CaptionFENSALIXField
        '
        Me.CaptionFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaptionFENSALIXField.AutoWidth = False
        Me.CaptionFENSALIXField.ColumnNameForBinding = "Caption"
        Me.CaptionFENSALIXField.LabelWidth = 140
        Me.CaptionFENSALIXField.Location = New System.Drawing.Point(6, 38)
        Me.CaptionFENSALIXField.Name = "CaptionFENSALIXField"
        Me.CaptionFENSALIXField.Size = New System.Drawing.Size(473, 23)
        Me.CaptionFENSALIXField.TabIndex = 1001
        Me.CaptionFENSALIXField.Tag = CaptionFENSALIXField_Tag1
        '
        'ColumnWidthFENSALIXField
        '
        Me.ColumnWidthFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnWidthFENSALIXField.ColumnNameForBinding = "ColumnWidth"
        Me.ColumnWidthFENSALIXField.LabelWidth = 140
        Me.ColumnWidthFENSALIXField.Location = New System.Drawing.Point(6, 92)
        Me.ColumnWidthFENSALIXField.Name = "ColumnWidthFENSALIXField"
        Me.ColumnWidthFENSALIXField.Size = New System.Drawing.Size(239, 23)
        Me.ColumnWidthFENSALIXField.TabIndex = 1002
        Me.ColumnWidthFENSALIXField.Tag = ColumnWidthFENSALIXField_Tag2
        '
        'UseIndicatorIconFENSALIXField
        '
        Me.UseIndicatorIconFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UseIndicatorIconFENSALIXField.ColumnNameForBinding = "UseIndicatorIcon"
        Me.UseIndicatorIconFENSALIXField.LabelWidth = 140
        Me.UseIndicatorIconFENSALIXField.Location = New System.Drawing.Point(6, 176)
        Me.UseIndicatorIconFENSALIXField.Name = "UseIndicatorIconFENSALIXField"
        Me.UseIndicatorIconFENSALIXField.Size = New System.Drawing.Size(473, 23)
        Me.UseIndicatorIconFENSALIXField.TabIndex = 1003
        Me.UseIndicatorIconFENSALIXField.Tag = UseIndicatorIconFENSALIXField_Tag3
        '
        'ColumnTotalAggregationTypeIDCCCField
        '
        Me.ColumnTotalAggregationTypeIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnTotalAggregationTypeIDCCCField.ColumnNameForBinding = "ColumnTotalAggregationTypeID"
        Me.ColumnTotalAggregationTypeIDCCCField.LabelWidth = 140
        Me.ColumnTotalAggregationTypeIDCCCField.Location = New System.Drawing.Point(6, 147)
        Me.ColumnTotalAggregationTypeIDCCCField.Name = "ColumnTotalAggregationTypeIDCCCField"
        Me.ColumnTotalAggregationTypeIDCCCField.Size = New System.Drawing.Size(473, 23)
        Me.ColumnTotalAggregationTypeIDCCCField.TabIndex = 1005
        Me.ColumnTotalAggregationTypeIDCCCField.Tag = ColumnTotalAggregationTypeIDCCCField_Tag4
        '
        'IsFixedFENSALIXField
        '
        Me.IsFixedFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsFixedFENSALIXField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedFENSALIXField.IsReadOnlyOverride = True
        Me.IsFixedFENSALIXField.LabelWidth = 140
        Me.IsFixedFENSALIXField.Location = New System.Drawing.Point(6, 205)
        Me.IsFixedFENSALIXField.Name = "IsFixedFENSALIXField"
        Me.IsFixedFENSALIXField.Size = New System.Drawing.Size(473, 23)
        Me.IsFixedFENSALIXField.TabIndex = 1006
        Me.IsFixedFENSALIXField.Tag = IsFixedFENSALIXField_Tag5
        '
        'FensalixAvailableColumnComboNew1
        '
        Me.FensalixAvailableColumnComboNew1.AcceptsReturn = True
        Me.FensalixAvailableColumnComboNew1.AcceptsTab = True
        Me.FensalixAvailableColumnComboNew1.AllowLinkedDataSources = False
        Me.FensalixAvailableColumnComboNew1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixAvailableColumnComboNew1.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.FensalixAvailableColumnComboNew1.Location = New System.Drawing.Point(146, 11)
        Me.FensalixAvailableColumnComboNew1.Name = "FensalixAvailableColumnComboNew1"
        Me.FensalixAvailableColumnComboNew1.SelectedLink = Nothing
        Me.FensalixAvailableColumnComboNew1.ShowAllColumnsByDefault = False
        Me.FensalixAvailableColumnComboNew1.Size = New System.Drawing.Size(333, 21)
        Me.FensalixAvailableColumnComboNew1.TabIndex = 1007
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 1008
        Me.Label1.Text = "Data View Column:"
        '
        'btnFromCaption
        '
        Me.btnFromCaption.Location = New System.Drawing.Point(250, 92)
        Me.btnFromCaption.Name = "btnFromCaption"
        Me.btnFromCaption.Size = New System.Drawing.Size(89, 23)
        Me.btnFromCaption.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnFromCaption.TabIndex = 1010
        Me.btnFromCaption.Text = "< From Caption"
        '
        'btnFromValue
        '
        Me.btnFromValue.Location = New System.Drawing.Point(365, 92)
        Me.btnFromValue.Name = "btnFromValue"
        Me.btnFromValue.Size = New System.Drawing.Size(82, 23)
        Me.btnFromValue.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnFromValue.TabIndex = 1011
        Me.btnFromValue.Tag = ""
        Me.btnFromValue.Text = "< From Value"
        '
        'AutoAdjustFieldWidthFensalixField
        '
        Me.AutoAdjustFieldWidthFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoAdjustFieldWidthFensalixField.ColumnNameForBinding = "AutoAdjustFieldWidth"
        Me.AutoAdjustFieldWidthFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.AutoAdjustFieldWidthFensalixField.LabelWidth = 140
        Me.AutoAdjustFieldWidthFensalixField.Location = New System.Drawing.Point(6, 119)
        Me.AutoAdjustFieldWidthFensalixField.Name = "AutoAdjustFieldWidthFensalixField"
        Me.AutoAdjustFieldWidthFensalixField.Size = New System.Drawing.Size(195, 23)
        Me.AutoAdjustFieldWidthFensalixField.TabIndex = 1012
        Me.AutoAdjustFieldWidthFensalixField.Tag = AutoAdjustFieldWidthFensalixField_Tag6
        '
        'FensalixTooltipFromValue
        '
        Me.FensalixTooltipFromValue.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipFromValue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipFromValue.Location = New System.Drawing.Point(452, 95)
        Me.FensalixTooltipFromValue.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromValue.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromValue.Name = "FensalixTooltipFromValue"
        Me.FensalixTooltipFromValue.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromValue.TabIndex = 1013
        Me.FensalixTooltipFromValue.Tooltip = "To set Column Width based on Column Data."
        '
        'FensalixTooltipFromCaption
        '
        Me.FensalixTooltipFromCaption.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipFromCaption.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipFromCaption.Location = New System.Drawing.Point(344, 95)
        Me.FensalixTooltipFromCaption.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromCaption.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromCaption.Name = "FensalixTooltipFromCaption"
        Me.FensalixTooltipFromCaption.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipFromCaption.TabIndex = 1014
        Me.FensalixTooltipFromCaption.Tooltip = "To set Column Width based on Column Caption."
        '
        'IsMultiLineFENSALIXField
        '
        Me.IsMultiLineFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsMultiLineFENSALIXField.ColumnNameForBinding = "IsMultiLine"
        Me.IsMultiLineFENSALIXField.IsReadOnlyOverride = True
        Me.IsMultiLineFENSALIXField.LabelWidth = 140
        Me.IsMultiLineFENSALIXField.Location = New System.Drawing.Point(6, 234)
        Me.IsMultiLineFENSALIXField.Name = "IsMultiLineFENSALIXField"
        Me.IsMultiLineFENSALIXField.Size = New System.Drawing.Size(473, 23)
        Me.IsMultiLineFENSALIXField.TabIndex = 1015
        Me.IsMultiLineFENSALIXField.Tag = IsMultiLineFENSALIXField_Tag7
        '
        'ColumnColumnSets
        '
        Me.ColumnColumnSets.ColumnNameForBinding = "ColumnSets"
        Me.ColumnColumnSets.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.ColumnColumnSets.KeepNotInListValueOnLeave = True
        Me.ColumnColumnSets.LabelWidth = 140
        Me.ColumnColumnSets.Location = New System.Drawing.Point(6, 66)
        Me.ColumnColumnSets.Name = "ColumnColumnSets"
        Me.ColumnColumnSets.Size = New System.Drawing.Size(473, 20)
        Me.ColumnColumnSets.TabIndex = 1016
        '
        'FENSALIXViewSettingsColumnDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(494, 300)
        Me.Controls.Add(Me.ColumnColumnSets)
        Me.Controls.Add(Me.IsMultiLineFENSALIXField)
        Me.Controls.Add(Me.FensalixTooltipFromCaption)
        Me.Controls.Add(Me.FensalixTooltipFromValue)
        Me.Controls.Add(Me.AutoAdjustFieldWidthFensalixField)
        Me.Controls.Add(Me.btnFromValue)
        Me.Controls.Add(Me.btnFromCaption)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FensalixAvailableColumnComboNew1)
        Me.Controls.Add(Me.IsFixedFENSALIXField)
        Me.Controls.Add(Me.ColumnTotalAggregationTypeIDCCCField)
        Me.Controls.Add(Me.UseIndicatorIconFENSALIXField)
        Me.Controls.Add(Me.ColumnWidthFENSALIXField)
        Me.Controls.Add(Me.CaptionFENSALIXField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXViewSettingsColumnDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXViewSettingsColumnDetails"
        Me.Controls.SetChildIndex(Me.CaptionFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ColumnWidthFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.UseIndicatorIconFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ColumnTotalAggregationTypeIDCCCField, 0)
        Me.Controls.SetChildIndex(Me.IsFixedFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.FensalixAvailableColumnComboNew1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnFromCaption, 0)
        Me.Controls.SetChildIndex(Me.btnFromValue, 0)
        Me.Controls.SetChildIndex(Me.AutoAdjustFieldWidthFensalixField, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltipFromValue, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltipFromCaption, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.IsMultiLineFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ColumnColumnSets, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CaptionFENSALIXField As FENSALIXField
    Friend WithEvents ColumnWidthFENSALIXField As FENSALIXField
    Friend WithEvents UseIndicatorIconFENSALIXField As FENSALIXField
    Friend WithEvents ColumnTotalAggregationTypeIDCCCField As FENSALIXField
    Friend WithEvents IsFixedFENSALIXField As FENSALIXField
    Friend WithEvents FensalixAvailableColumnComboNew1 As FENSALIXAvailableColumnComboNew
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFromCaption As FENSALIXButton
    Friend WithEvents btnFromValue As FENSALIXButton
    Friend WithEvents AutoAdjustFieldWidthFensalixField As FENSALIXField
    Friend WithEvents FensalixTooltipFromValue As BrivaBex.FENSALIXTooltip
    Friend WithEvents FensalixTooltipFromCaption As BrivaBex.FENSALIXTooltip
    Friend WithEvents IsMultiLineFENSALIXField As FENSALIXField
    Friend WithEvents ColumnColumnSets As FENSALIXField
End Class
