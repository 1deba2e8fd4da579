<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelSettingsDetailsForm
    Inherits TorbeRelSettingsDetailsFormInner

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
        Dim mccboSetting_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TorbeRelSettingsDetailsForm))
        Me.cfcSystemSettingArea = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.cfcSettingType = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.cfcDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnRestoreDefault = New Janus.Windows.EditControls.UIButton()
        Me.cboSetting = New System.Windows.Forms.ComboBox()
        Me.lblConfirmSetting = New System.Windows.Forms.Label()
        Me.txtConfirmSetting = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtSetting = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.mccboSetting = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.cboColourPicker = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.cfcCode = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.cfcDetailedDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.cfcDetailedDescriptionOptions = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXHelpButton()
        Me.fldDateTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDateTimeCalendarCombo()
        CType(Me.mccboSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 390)
        Me.DetailsToolbar.Size = New System.Drawing.Size(591, 38)
        Me.DetailsToolbar.TabIndex = 8
        '
        'cfcSystemSettingArea
        '
        Me.cfcSystemSettingArea.CaptionOverride = "Setting Area"
        Me.cfcSystemSettingArea.ColumnNameForBinding = "SystemSettingArea"
        Me.cfcSystemSettingArea.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcSystemSettingArea.IsReadOnlyOverride = True
        Me.cfcSystemSettingArea.IsRequiredFieldOverride = True
        Me.cfcSystemSettingArea.LabelWidth = 120
        Me.cfcSystemSettingArea.Location = New System.Drawing.Point(9, 6)
        Me.cfcSystemSettingArea.Name = "cfcSystemSettingArea"
        Me.cfcSystemSettingArea.Size = New System.Drawing.Size(389, 21)
        Me.cfcSystemSettingArea.TabIndex = 0
        '
        'cfcSettingType
        '
        Me.cfcSettingType.CaptionOverride = "Setting Type"
        Me.cfcSettingType.ColumnNameForBinding = "SystemSettingType"
        Me.cfcSettingType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcSettingType.IsReadOnlyOverride = True
        Me.cfcSettingType.IsRequiredFieldOverride = True
        Me.cfcSettingType.LabelWidth = 120
        Me.cfcSettingType.Location = New System.Drawing.Point(9, 33)
        Me.cfcSettingType.Name = "cfcSettingType"
        Me.cfcSettingType.Size = New System.Drawing.Size(389, 21)
        Me.cfcSettingType.TabIndex = 1
        '
        'cfcDescription
        '
        Me.cfcDescription.AutoWidth = False
        Me.cfcDescription.ColumnNameForBinding = "Description"
        Me.cfcDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcDescription.IsReadOnlyOverride = True
        Me.cfcDescription.IsRequiredFieldOverride = True
        Me.cfcDescription.LabelWidth = 120
        Me.cfcDescription.Location = New System.Drawing.Point(9, 87)
        Me.cfcDescription.Name = "cfcDescription"
        Me.cfcDescription.Size = New System.Drawing.Size(582, 21)
        Me.cfcDescription.SpellCheckingOverride = True
        Me.cfcDescription.TabIndex = 2
        '
        'btnRestoreDefault
        '
        Me.btnRestoreDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnRestoreDefault.Location = New System.Drawing.Point(157, 390)
        Me.btnRestoreDefault.Name = "btnRestoreDefault"
        Me.btnRestoreDefault.Padding = New System.Windows.Forms.Padding(3)
        Me.btnRestoreDefault.Size = New System.Drawing.Size(96, 32)
        Me.btnRestoreDefault.TabIndex = 9
        Me.btnRestoreDefault.Text = "Restore Default"
        '
        'cboSetting
        '
        Me.cboSetting.FormattingEnabled = True
        Me.cboSetting.Location = New System.Drawing.Point(128, 113)
        Me.cboSetting.Name = "cboSetting"
        Me.cboSetting.Size = New System.Drawing.Size(463, 21)
        Me.cboSetting.TabIndex = 5
        '
        'lblConfirmSetting
        '
        Me.lblConfirmSetting.AutoSize = True
        Me.lblConfirmSetting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmSetting.Location = New System.Drawing.Point(9, 145)
        Me.lblConfirmSetting.Name = "lblConfirmSetting"
        Me.lblConfirmSetting.Size = New System.Drawing.Size(98, 13)
        Me.lblConfirmSetting.TabIndex = 6
        Me.lblConfirmSetting.Text = "Confirm Setting:"
        Me.lblConfirmSetting.Visible = False
        '
        'txtConfirmSetting
        '
        Me.txtConfirmSetting.Location = New System.Drawing.Point(128, 141)
        Me.txtConfirmSetting.Name = "txtConfirmSetting"
        Me.txtConfirmSetting.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmSetting.Size = New System.Drawing.Size(463, 21)
        Me.txtConfirmSetting.TabIndex = 7
        '
        'txtSetting
        '
        Me.txtSetting.Location = New System.Drawing.Point(128, 113)
        Me.txtSetting.Name = "txtSetting"
        Me.txtSetting.Size = New System.Drawing.Size(463, 21)
        Me.txtSetting.TabIndex = 4
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.Location = New System.Drawing.Point(9, 117)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(41, 13)
        Me.lblValue.TabIndex = 3
        Me.lblValue.Text = "Value:"
        '
        'mccboSetting
        '
        mccboSetting_DesignTimeLayout.LayoutString = resources.GetString("mccboSetting_DesignTimeLayout.LayoutString")
        Me.mccboSetting.DesignTimeLayout = mccboSetting_DesignTimeLayout
        Me.mccboSetting.Location = New System.Drawing.Point(128, 114)
        Me.mccboSetting.Name = "mccboSetting"
        Me.mccboSetting.SelectedIndex = -1
        Me.mccboSetting.SelectedItem = Nothing
        Me.mccboSetting.Size = New System.Drawing.Size(463, 21)
        Me.mccboSetting.TabIndex = 10
        '
        'cboColourPicker
        '
        Me.cboColourPicker.BackColor = System.Drawing.Color.Transparent
        Me.cboColourPicker.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboColourPicker.Location = New System.Drawing.Point(128, 114)
        Me.cboColourPicker.Name = "cboColourPicker"
        Me.cboColourPicker.Size = New System.Drawing.Size(155, 23)
        Me.cboColourPicker.TabIndex = 11
        Me.cboColourPicker.Value = Nothing
        '
        'cfcCode
        '
        Me.cfcCode.ColumnNameForBinding = "Code"
        Me.cfcCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcCode.IsReadOnlyOverride = True
        Me.cfcCode.IsRequiredFieldOverride = True
        Me.cfcCode.LabelWidth = 120
        Me.cfcCode.Location = New System.Drawing.Point(9, 60)
        Me.cfcCode.Name = "cfcCode"
        Me.cfcCode.Size = New System.Drawing.Size(389, 21)
        Me.cfcCode.TabIndex = 12
        '
        'cfcDetailedDescription
        '
        Me.cfcDetailedDescription.AllowMultiLine = True
        Me.cfcDetailedDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cfcDetailedDescription.AutoHeight = False
        Me.cfcDetailedDescription.AutoWidth = False
        Me.cfcDetailedDescription.ColumnNameForBinding = "DetailedDescription"
        Me.cfcDetailedDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcDetailedDescription.IsReadOnlyOverride = True
        Me.cfcDetailedDescription.LabelWidth = 120
        Me.cfcDetailedDescription.Location = New System.Drawing.Point(9, 168)
        Me.cfcDetailedDescription.Name = "cfcDetailedDescription"
        Me.cfcDetailedDescription.Size = New System.Drawing.Size(582, 117)
        Me.cfcDetailedDescription.SpellCheckingOverride = True
        Me.cfcDetailedDescription.TabIndex = 13
        '
        'cfcDetailedDescriptionOptions
        '
        Me.cfcDetailedDescriptionOptions.AllowMultiLine = True
        Me.cfcDetailedDescriptionOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cfcDetailedDescriptionOptions.AutoHeight = False
        Me.cfcDetailedDescriptionOptions.AutoWidth = False
        Me.cfcDetailedDescriptionOptions.ColumnNameForBinding = "DetailedDescriptionOptions"
        Me.cfcDetailedDescriptionOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcDetailedDescriptionOptions.IsReadOnlyOverride = True
        Me.cfcDetailedDescriptionOptions.LabelWidth = 120
        Me.cfcDetailedDescriptionOptions.Location = New System.Drawing.Point(9, 291)
        Me.cfcDetailedDescriptionOptions.Name = "cfcDetailedDescriptionOptions"
        Me.cfcDetailedDescriptionOptions.Size = New System.Drawing.Size(582, 76)
        Me.cfcDetailedDescriptionOptions.SpellCheckingOverride = True
        Me.cfcDetailedDescriptionOptions.TabIndex = 14
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Location = New System.Drawing.Point(522, 56)
        Me.btnHelp.MaximumSize = New System.Drawing.Size(100, 28)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(70, 28)
        Me.btnHelp.TabIndex = 15
        Me.btnHelp.ToolTipText = "Open Help Topic about this System Setting..."
        '
        'fldDateTime
        '
        Me.fldDateTime.ControlType = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ctlDatetime
        Me.fldDateTime.IncludeSeconds = True
        Me.fldDateTime.IsNullDate = False
        Me.fldDateTime.Location = New System.Drawing.Point(128, 114)
        Me.fldDateTime.MaxDate = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.fldDateTime.MinDate = New Date(CType(0, Long))
        Me.fldDateTime.Name = "fldDateTime"
        Me.fldDateTime.Size = New System.Drawing.Size(192, 23)
        Me.fldDateTime.TabIndex = 17
        Me.fldDateTime.Value = New Date(2001, 2, 1, 0, 0, 0, 0)
        '
        'TorbeRelSettingsDetailsForm
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AddAnotherCommand.ReloadGridWhenAddAnother = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(597, 431)
        Me.Controls.Add(Me.fldDateTime)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.cfcDetailedDescriptionOptions)
        Me.Controls.Add(Me.cfcDetailedDescription)
        Me.Controls.Add(Me.cfcCode)
        Me.Controls.Add(Me.cboColourPicker)
        Me.Controls.Add(Me.mccboSetting)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.txtSetting)
        Me.Controls.Add(Me.txtConfirmSetting)
        Me.Controls.Add(Me.lblConfirmSetting)
        Me.Controls.Add(Me.cboSetting)
        Me.Controls.Add(Me.btnRestoreDefault)
        Me.Controls.Add(Me.cfcDescription)
        Me.Controls.Add(Me.cfcSettingType)
        Me.Controls.Add(Me.cfcSystemSettingArea)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.Name = "TorbeRelSettingsDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "System Setting Details"
        Me.Controls.SetChildIndex(Me.cfcSystemSettingArea, 0)
        Me.Controls.SetChildIndex(Me.cfcSettingType, 0)
        Me.Controls.SetChildIndex(Me.cfcDescription, 0)
        Me.Controls.SetChildIndex(Me.btnRestoreDefault, 0)
        Me.Controls.SetChildIndex(Me.cboSetting, 0)
        Me.Controls.SetChildIndex(Me.lblConfirmSetting, 0)
        Me.Controls.SetChildIndex(Me.txtConfirmSetting, 0)
        Me.Controls.SetChildIndex(Me.txtSetting, 0)
        Me.Controls.SetChildIndex(Me.lblValue, 0)
        Me.Controls.SetChildIndex(Me.mccboSetting, 0)
        Me.Controls.SetChildIndex(Me.cboColourPicker, 0)
        Me.Controls.SetChildIndex(Me.cfcCode, 0)
        Me.Controls.SetChildIndex(Me.cfcDetailedDescription, 0)
        Me.Controls.SetChildIndex(Me.cfcDetailedDescriptionOptions, 0)
        Me.Controls.SetChildIndex(Me.btnHelp, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldDateTime, 0)
        CType(Me.mccboSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cfcSystemSettingArea As FENSALIXField
    Friend WithEvents cfcSettingType As FENSALIXField
    Friend WithEvents cfcDescription As FENSALIXField
    Friend WithEvents btnRestoreDefault As Janus.Windows.EditControls.UIButton
    Friend WithEvents SystemSettingDataTableBindingSource As BindingSource
    Friend WithEvents cboSetting As ComboBox
    Friend WithEvents lblConfirmSetting As Label
    Friend WithEvents txtConfirmSetting As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtSetting As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblValue As Label
    Friend WithEvents mccboSetting As FENSALIXMultiColumnCombo
    Friend WithEvents cboColourPicker As FENSALIXColourPicker
    Friend WithEvents cfcCode As FENSALIXField
    Friend WithEvents cfcDetailedDescription As FENSALIXField
    Friend WithEvents cfcDetailedDescriptionOptions As FENSALIXField
    Friend WithEvents btnHelp As FENSALIXHelpButton
    Friend WithEvents fldDateTime As FENSALIXDateTimeCalendarCombo
End Class
