<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXValidationRuleBuilderStep_Finish
    Inherits BrivaBex.FENSALIXBaseWizardStep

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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtMessageBox = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnDisplayMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.optStrict = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optNotEnforced = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optOverridable = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optWarning = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpEnforcementLevel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        CType(Me.grpEnforcementLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEnforcementLevel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(11, 3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(431, 13)
        Me.lblMessage.TabIndex = 2
        Me.lblMessage.Text = "Enter the message that the user will see when the validation rule is broken:"
        '
        'txtMessageBox
        '
        Me.txtMessageBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessageBox.Location = New System.Drawing.Point(14, 19)
        Me.txtMessageBox.Multiline = True
        Me.txtMessageBox.Name = "txtMessageBox"
        Me.txtMessageBox.Size = New System.Drawing.Size(679, 140)
        Me.txtMessageBox.TabIndex = 3
        '
        'btnDisplayMessage
        '
        Me.btnDisplayMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDisplayMessage.Location = New System.Drawing.Point(586, 163)
        Me.btnDisplayMessage.Name = "btnDisplayMessage"
        Me.btnDisplayMessage.Size = New System.Drawing.Size(96, 32)
        Me.btnDisplayMessage.TabIndex = 4
        Me.btnDisplayMessage.Text = "&Display Message"
        Me.btnDisplayMessage.ToolTipText = "Display the message text as it would appear when the validation rule is broken"
        '
        'optStrict
        '
        Me.optStrict.Location = New System.Drawing.Point(15, 96)
        Me.optStrict.Name = "optStrict"
        Me.optStrict.Size = New System.Drawing.Size(96, 18)
        Me.optStrict.TabIndex = 3
        Me.optStrict.Text = "Strictly Enforced"
        Me.optStrict.ToolTipText = "The validation rule will prevent users saving invalid data."
        '
        'optNotEnforced
        '
        Me.optNotEnforced.Location = New System.Drawing.Point(15, 24)
        Me.optNotEnforced.Name = "optNotEnforced"
        Me.optNotEnforced.Size = New System.Drawing.Size(140, 18)
        Me.optNotEnforced.TabIndex = 0
        Me.optNotEnforced.Text = "Not enforced (turned off)"
        Me.optNotEnforced.ToolTipText = "The validation rule will not be processed by the system"
        '
        'optOverridable
        '
        Me.optOverridable.Location = New System.Drawing.Point(15, 72)
        Me.optOverridable.Name = "optOverridable"
        Me.optOverridable.Size = New System.Drawing.Size(73, 18)
        Me.optOverridable.TabIndex = 2
        Me.optOverridable.Text = "Overridable"
        Me.optOverridable.ToolTipText = "Behaves like a Warning for users that have permissions on the 'Override Validati" & _
    "on Restrictions' action, otherwise behaves like a Strictly Enforced Rule"
        '
        'optWarning
        '
        Me.optWarning.Location = New System.Drawing.Point(15, 48)
        Me.optWarning.Name = "optWarning"
        Me.optWarning.Size = New System.Drawing.Size(57, 18)
        Me.optWarning.TabIndex = 1
        Me.optWarning.Text = "Warning"
        Me.optWarning.ToolTipText = "the Validation rule will generate a warning message, but the user will still be " & _
    "able to ignore the warnings and save the data."
        '
        'grpEnforcementLevel
        '
        Me.grpEnforcementLevel.BindableValue = Nothing
        Me.grpEnforcementLevel.Controls.Add(Me.optStrict)
        Me.grpEnforcementLevel.Controls.Add(Me.optNotEnforced)
        Me.grpEnforcementLevel.Controls.Add(Me.optOverridable)
        Me.grpEnforcementLevel.Controls.Add(Me.optWarning)
        Me.grpEnforcementLevel.Location = New System.Drawing.Point(14, 183)
        Me.grpEnforcementLevel.Name = "grpEnforcementLevel"
        Me.grpEnforcementLevel.Size = New System.Drawing.Size(178, 129)
        Me.grpEnforcementLevel.TabIndex = 5
        Me.grpEnforcementLevel.Text = "Rule Enforcement Level:"
        '
        'FENSALIXValidationRuleBuilderStep_Finish
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpEnforcementLevel)
        Me.Controls.Add(Me.btnDisplayMessage)
        Me.Controls.Add(Me.txtMessageBox)
        Me.Controls.Add(Me.lblMessage)
        Me.Name = "FENSALIXValidationRuleBuilderStep_Finish"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(707, 428)
        Me.StepDescription = "Enter the message for the Validation Rule and it's Enforcement Level, then click " & _
    "Finish to save the Rule"
        Me.StepName = "Specify Validation Message"
        CType(Me.grpEnforcementLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEnforcementLevel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtMessageBox As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents btnDisplayMessage As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents optStrict As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optNotEnforced As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optOverridable As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optWarning As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents grpEnforcementLevel As BrivaBex.FENSALIXGroupBox

End Class
