<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCPercentExpressionWizard_ColumnNameAndFormatStep
    Inherits CCCBaseWizardStep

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCPercentExpressionWizard_ColumnNameAndFormatStep))
        Dim TagControlEnhancedProperties1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties7 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties8 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim TagControlEnhancedProperties9 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblExpression3 = New System.Windows.Forms.Label()
        Me.lblReportColumnName = New System.Windows.Forms.Label()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.lblDecimalPlaces = New System.Windows.Forms.Label()
        Me.txtTextCustomFormat = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblExpression2 = New System.Windows.Forms.Label()
        Me.lblExpression1 = New System.Windows.Forms.Label()
        Me.lblColumnFormat = New System.Windows.Forms.Label()
        Me.txtGeneratedExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpAdvanced = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.lblTreatDivideBy0AsHelp1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.lblMultiplyBy100Help1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.optTreatDivideBy0As100Pct = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optTreatDivideBy0As0Pct = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblTreatDivideBy0As = New System.Windows.Forms.Label()
        Me.chkAddMultiplyToExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.intDecimalPlaces = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        Me.optColumnFormat_CustomFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtReportColumnName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optColumnFormat_StandardPercent = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpPreview.SuspendLayout()
        CType(Me.grpAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdvanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExpression3
        '
        Me.lblExpression3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExpression3.Location = New System.Drawing.Point(10, 94)
        Me.lblExpression3.Name = "lblExpression3"
        Me.lblExpression3.Size = New System.Drawing.Size(697, 49)
        Me.lblExpression3.TabIndex = 23
        Me.lblExpression3.Text = "Note, the generated expression does not multiply by 100 as this is done by the Co" & _
            "lumn Format. This behaviour can be changed using the ""Multiply percentage by 100" & _
            " before formatting"" option below"
        '
        'lblReportColumnName
        '
        Me.lblReportColumnName.AutoSize = True
        Me.lblReportColumnName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportColumnName.Location = New System.Drawing.Point(13, 157)
        Me.lblReportColumnName.Name = "lblReportColumnName"
        Me.lblReportColumnName.Size = New System.Drawing.Size(129, 13)
        Me.lblReportColumnName.TabIndex = 13
        Me.lblReportColumnName.Text = "Report Column Name:"
        '
        'grpPreview
        '
        Me.grpPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPreview.Controls.Add(Me.lblPreview)
        Me.grpPreview.Location = New System.Drawing.Point(151, 277)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(545, 40)
        Me.grpPreview.TabIndex = 19
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview"
        '
        'lblPreview
        '
        Me.lblPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreview.Location = New System.Drawing.Point(6, 14)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(533, 21)
        Me.lblPreview.TabIndex = 0
        Me.lblPreview.Text = "0.00 %"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDecimalPlaces
        '
        Me.lblDecimalPlaces.AutoSize = True
        Me.lblDecimalPlaces.Location = New System.Drawing.Point(169, 202)
        Me.lblDecimalPlaces.Name = "lblDecimalPlaces"
        Me.lblDecimalPlaces.Size = New System.Drawing.Size(80, 13)
        Me.lblDecimalPlaces.TabIndex = 21
        Me.lblDecimalPlaces.Text = "Decimal Places:"
        '
        'txtTextCustomFormat
        '
        Me.txtTextCustomFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTextCustomFormat.Enabled = False
        Me.txtTextCustomFormat.Location = New System.Drawing.Point(151, 253)
        Me.txtTextCustomFormat.Name = "txtTextCustomFormat"
        Me.txtTextCustomFormat.Size = New System.Drawing.Size(545, 21)
        Me.txtTextCustomFormat.TabIndex = 15
        Me.txtTextCustomFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblExpression2
        '
        Me.lblExpression2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExpression2.Location = New System.Drawing.Point(9, 48)
        Me.lblExpression2.Name = "lblExpression2"
        Me.lblExpression2.Size = New System.Drawing.Size(687, 46)
        Me.lblExpression2.TabIndex = 12
        Me.lblExpression2.Text = resources.GetString("lblExpression2.Text")
        '
        'lblExpression1
        '
        Me.lblExpression1.AutoSize = True
        Me.lblExpression1.Location = New System.Drawing.Point(9, 9)
        Me.lblExpression1.Name = "lblExpression1"
        Me.lblExpression1.Size = New System.Drawing.Size(214, 13)
        Me.lblExpression1.TabIndex = 10
        Me.lblExpression1.Text = "The following expression will be generated:"
        '
        'lblColumnFormat
        '
        Me.lblColumnFormat.AutoSize = True
        Me.lblColumnFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColumnFormat.Location = New System.Drawing.Point(13, 179)
        Me.lblColumnFormat.Name = "lblColumnFormat"
        Me.lblColumnFormat.Size = New System.Drawing.Size(83, 13)
        Me.lblColumnFormat.TabIndex = 16
        Me.lblColumnFormat.Text = "Column Format:"
        '
        'txtGeneratedExpression
        '
        Me.txtGeneratedExpression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeneratedExpression.Location = New System.Drawing.Point(12, 25)
        Me.txtGeneratedExpression.Name = "txtGeneratedExpression"
        Me.txtGeneratedExpression.ReadOnly = True
        Me.txtGeneratedExpression.Size = New System.Drawing.Size(684, 21)
        Me.txtGeneratedExpression.TabIndex = 25
        Me.txtGeneratedExpression.Tag = TagControlEnhancedProperties1
        '
        'grpAdvanced
        '
        Me.grpAdvanced.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdvanced.BindableValue = Nothing
        Me.grpAdvanced.Controls.Add(Me.lblTreatDivideBy0AsHelp1)
        Me.grpAdvanced.Controls.Add(Me.lblMultiplyBy100Help1)
        Me.grpAdvanced.Controls.Add(Me.optTreatDivideBy0As100Pct)
        Me.grpAdvanced.Controls.Add(Me.optTreatDivideBy0As0Pct)
        Me.grpAdvanced.Controls.Add(Me.lblTreatDivideBy0As)
        Me.grpAdvanced.Controls.Add(Me.chkAddMultiplyToExpression)
        Me.grpAdvanced.Location = New System.Drawing.Point(151, 321)
        Me.grpAdvanced.Name = "grpAdvanced"
        Me.grpAdvanced.Size = New System.Drawing.Size(545, 86)
        Me.grpAdvanced.TabIndex = 24
        Me.grpAdvanced.Tag = TagControlEnhancedProperties2
        Me.grpAdvanced.Text = "Advanced"
        '
        'lblTreatDivideBy0AsHelp1
        '
        Me.lblTreatDivideBy0AsHelp1.BackColor = System.Drawing.Color.Transparent
        Me.lblTreatDivideBy0AsHelp1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblTreatDivideBy0AsHelp1.Location = New System.Drawing.Point(276, 43)
        Me.lblTreatDivideBy0AsHelp1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblTreatDivideBy0AsHelp1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblTreatDivideBy0AsHelp1.Name = "lblTreatDivideBy0AsHelp1"
        Me.lblTreatDivideBy0AsHelp1.Size = New System.Drawing.Size(18, 18)
        Me.lblTreatDivideBy0AsHelp1.TabIndex = 28
        Me.lblTreatDivideBy0AsHelp1.Tooltip = Nothing
        '
        'lblMultiplyBy100Help1
        '
        Me.lblMultiplyBy100Help1.BackColor = System.Drawing.Color.Transparent
        Me.lblMultiplyBy100Help1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblMultiplyBy100Help1.Location = New System.Drawing.Point(276, 20)
        Me.lblMultiplyBy100Help1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblMultiplyBy100Help1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblMultiplyBy100Help1.Name = "lblMultiplyBy100Help1"
        Me.lblMultiplyBy100Help1.Size = New System.Drawing.Size(18, 18)
        Me.lblMultiplyBy100Help1.TabIndex = 27
        Me.lblMultiplyBy100Help1.Tooltip = Nothing
        '
        'optTreatDivideBy0As100Pct
        '
        Me.optTreatDivideBy0As100Pct.Checked = True
        Me.optTreatDivideBy0As100Pct.Location = New System.Drawing.Point(78, 59)
        Me.optTreatDivideBy0As100Pct.Name = "optTreatDivideBy0As100Pct"
        Me.optTreatDivideBy0As100Pct.Size = New System.Drawing.Size(66, 23)
        Me.optTreatDivideBy0As100Pct.TabIndex = 25
        Me.optTreatDivideBy0As100Pct.TabStop = True
        Me.optTreatDivideBy0As100Pct.Tag = TagControlEnhancedProperties3
        Me.optTreatDivideBy0As100Pct.Text = "100%"
        '
        'optTreatDivideBy0As0Pct
        '
        Me.optTreatDivideBy0As0Pct.Location = New System.Drawing.Point(21, 59)
        Me.optTreatDivideBy0As0Pct.Name = "optTreatDivideBy0As0Pct"
        Me.optTreatDivideBy0As0Pct.Size = New System.Drawing.Size(51, 23)
        Me.optTreatDivideBy0As0Pct.TabIndex = 24
        Me.optTreatDivideBy0As0Pct.Tag = TagControlEnhancedProperties4
        Me.optTreatDivideBy0As0Pct.Text = "0%"
        '
        'lblTreatDivideBy0As
        '
        Me.lblTreatDivideBy0As.AutoSize = True
        Me.lblTreatDivideBy0As.Location = New System.Drawing.Point(3, 46)
        Me.lblTreatDivideBy0As.Name = "lblTreatDivideBy0As"
        Me.lblTreatDivideBy0As.Size = New System.Drawing.Size(129, 13)
        Me.lblTreatDivideBy0As.TabIndex = 23
        Me.lblTreatDivideBy0As.Text = "Treat divide by zero as..."
        '
        'chkAddMultiplyToExpression
        '
        Me.chkAddMultiplyToExpression.Location = New System.Drawing.Point(6, 15)
        Me.chkAddMultiplyToExpression.Name = "chkAddMultiplyToExpression"
        Me.chkAddMultiplyToExpression.Size = New System.Drawing.Size(242, 23)
        Me.chkAddMultiplyToExpression.TabIndex = 0
        Me.chkAddMultiplyToExpression.Tag = TagControlEnhancedProperties5
        Me.chkAddMultiplyToExpression.Text = "Multiply percentage by 100 before formatting"
        '
        'intDecimalPlaces
        '
        Me.intDecimalPlaces.Location = New System.Drawing.Point(255, 199)
        Me.intDecimalPlaces.Maximum = 5
        Me.intDecimalPlaces.Minimum = -2147483648
        Me.intDecimalPlaces.Name = "intDecimalPlaces"
        Me.intDecimalPlaces.Size = New System.Drawing.Size(40, 21)
        Me.intDecimalPlaces.TabIndex = 20
        Me.intDecimalPlaces.Tag = TagControlEnhancedProperties6
        '
        'optColumnFormat_CustomFormat
        '
        Me.optColumnFormat_CustomFormat.Location = New System.Drawing.Point(151, 226)
        Me.optColumnFormat_CustomFormat.Name = "optColumnFormat_CustomFormat"
        Me.optColumnFormat_CustomFormat.Size = New System.Drawing.Size(157, 23)
        Me.optColumnFormat_CustomFormat.TabIndex = 18
        Me.optColumnFormat_CustomFormat.Tag = TagControlEnhancedProperties7
        Me.optColumnFormat_CustomFormat.Text = "Custom Format"
        '
        'txtReportColumnName
        '
        Me.txtReportColumnName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportColumnName.Location = New System.Drawing.Point(151, 152)
        Me.txtReportColumnName.Name = "txtReportColumnName"
        Me.txtReportColumnName.Size = New System.Drawing.Size(545, 21)
        Me.txtReportColumnName.TabIndex = 14
        Me.txtReportColumnName.Tag = TagControlEnhancedProperties8
        '
        'optColumnFormat_StandardPercent
        '
        Me.optColumnFormat_StandardPercent.Checked = True
        Me.optColumnFormat_StandardPercent.Location = New System.Drawing.Point(151, 175)
        Me.optColumnFormat_StandardPercent.Name = "optColumnFormat_StandardPercent"
        Me.optColumnFormat_StandardPercent.Size = New System.Drawing.Size(123, 23)
        Me.optColumnFormat_StandardPercent.TabIndex = 17
        Me.optColumnFormat_StandardPercent.TabStop = True
        Me.optColumnFormat_StandardPercent.Tag = TagControlEnhancedProperties9
        Me.optColumnFormat_StandardPercent.Text = "Standard Percentage"
        '
        'CCCPercentExpressionWizard_ColumnNameAndFormatStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtGeneratedExpression)
        Me.Controls.Add(Me.grpAdvanced)
        Me.Controls.Add(Me.lblExpression3)
        Me.Controls.Add(Me.lblReportColumnName)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.lblDecimalPlaces)
        Me.Controls.Add(Me.txtTextCustomFormat)
        Me.Controls.Add(Me.lblExpression2)
        Me.Controls.Add(Me.intDecimalPlaces)
        Me.Controls.Add(Me.optColumnFormat_CustomFormat)
        Me.Controls.Add(Me.lblExpression1)
        Me.Controls.Add(Me.txtReportColumnName)
        Me.Controls.Add(Me.optColumnFormat_StandardPercent)
        Me.Controls.Add(Me.lblColumnFormat)
        Me.Name = "CCCPercentExpressionWizard_ColumnNameAndFormatStep"
        Me.StepDescription = "Please enter a name for the column and edit the column's format expression if d" & _
            "esired"
        Me.StepName = "Column Name and Format"
        Me.grpPreview.ResumeLayout(False)
        CType(Me.grpAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdvanced.ResumeLayout(False)
        Me.grpAdvanced.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optColumnFormat_CustomFormat As CCCRadioButton
    Friend WithEvents optColumnFormat_StandardPercent As CCCRadioButton
    Friend WithEvents lblColumnFormat As System.Windows.Forms.Label
    Friend WithEvents txtTextCustomFormat As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtReportColumnName As CCCEditBox
    Friend WithEvents lblReportColumnName As System.Windows.Forms.Label
    Friend WithEvents lblExpression2 As System.Windows.Forms.Label
    Friend WithEvents lblExpression1 As System.Windows.Forms.Label
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents intDecimalPlaces As CCCIntegerUpDown
    Friend WithEvents lblDecimalPlaces As System.Windows.Forms.Label
    Friend WithEvents chkAddMultiplyToExpression As CCCCheckBox
    Friend WithEvents lblExpression3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpAdvanced As CCCGroupBox
    Friend WithEvents optTreatDivideBy0As100Pct As CCCRadioButton
    Friend WithEvents optTreatDivideBy0As0Pct As CCCRadioButton
    Friend WithEvents lblTreatDivideBy0As As System.Windows.Forms.Label
    Friend WithEvents lblTreatDivideBy0AsHelp1 As CCCTooltip
    Friend WithEvents lblMultiplyBy100Help1 As CCCTooltip
    Friend WithEvents txtGeneratedExpression As CCCEditBox
End Class
