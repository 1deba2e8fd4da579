<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRegExValidationPanel
    Inherits System.Windows.Forms.UserControl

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites6 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites7 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites8 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites9 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites10 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites11 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites12 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites13 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites14 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites15 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites16 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites17 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites18 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.grpDefaultValidation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtDefaultMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtDefaultRegularExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtDefaultValidationRuleType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtDefaultRuleEnforcementLevel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblDefaultMessage = New System.Windows.Forms.Label()
        Me.lblDefaultRegularExpression = New System.Windows.Forms.Label()
        Me.lblDefaultValidationRuleType = New System.Windows.Forms.Label()
        Me.lblDefaultRuleEnforcementLevel = New System.Windows.Forms.Label()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.fldMessage = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldRegEx = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.chkUseDefaultRegexValidation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpValidationRuleType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optRegexGoodFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optRegexBadFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpEnforcementLevel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optRegexStrict = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optRegexNotEnforced = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optRegexOverridable = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optRegexWarning = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.grpDefaultValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultValidation.SuspendLayout()
        CType(Me.grpValidationRuleType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpValidationRuleType.SuspendLayout()
        CType(Me.grpEnforcementLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEnforcementLevel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(566, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "The following allows you to validate the contents of this field using a regular e" & _
            "xpression"
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Red
        Me.lblInfo.Location = New System.Drawing.Point(3, 239)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(546, 40)
        Me.lblInfo.TabIndex = 8
        Me.lblInfo.Text = "This validation can be overridden by the end-user if this data source is availabl" & _
            "e in Data Source Options"
        '
        'grpDefaultValidation
        '
        Me.grpDefaultValidation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDefaultValidation.BindableValue = Nothing
        Me.grpDefaultValidation.Controls.Add(Me.txtDefaultMessage)
        Me.grpDefaultValidation.Controls.Add(Me.txtDefaultRegularExpression)
        Me.grpDefaultValidation.Controls.Add(Me.txtDefaultValidationRuleType)
        Me.grpDefaultValidation.Controls.Add(Me.txtDefaultRuleEnforcementLevel)
        Me.grpDefaultValidation.Controls.Add(Me.lblDefaultMessage)
        Me.grpDefaultValidation.Controls.Add(Me.lblDefaultRegularExpression)
        Me.grpDefaultValidation.Controls.Add(Me.lblDefaultValidationRuleType)
        Me.grpDefaultValidation.Controls.Add(Me.lblDefaultRuleEnforcementLevel)
        Me.grpDefaultValidation.Location = New System.Drawing.Point(3, 237)
        Me.grpDefaultValidation.Name = "grpDefaultValidation"
        Me.grpDefaultValidation.Size = New System.Drawing.Size(546, 148)
        Me.grpDefaultValidation.TabIndex = 7
        Me.grpDefaultValidation.Tag = ControlExtensionProperites1
        Me.grpDefaultValidation.Text = "Default Validation"
        '
        'txtDefaultMessage
        '
        Me.txtDefaultMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultMessage.Location = New System.Drawing.Point(137, 95)
        Me.txtDefaultMessage.Name = "txtDefaultMessage"
        Me.txtDefaultMessage.ReadOnly = True
        Me.txtDefaultMessage.Size = New System.Drawing.Size(403, 20)
        Me.txtDefaultMessage.TabIndex = 7
        Me.txtDefaultMessage.Tag = ControlExtensionProperites4
        '
        'txtDefaultRegularExpression
        '
        Me.txtDefaultRegularExpression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultRegularExpression.Location = New System.Drawing.Point(137, 69)
        Me.txtDefaultRegularExpression.Name = "txtDefaultRegularExpression"
        Me.txtDefaultRegularExpression.ReadOnly = True
        Me.txtDefaultRegularExpression.Size = New System.Drawing.Size(403, 20)
        Me.txtDefaultRegularExpression.TabIndex = 6
        Me.txtDefaultRegularExpression.Tag = ControlExtensionProperites5
        '
        'txtDefaultValidationRuleType
        '
        Me.txtDefaultValidationRuleType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultValidationRuleType.Location = New System.Drawing.Point(137, 43)
        Me.txtDefaultValidationRuleType.Name = "txtDefaultValidationRuleType"
        Me.txtDefaultValidationRuleType.ReadOnly = True
        Me.txtDefaultValidationRuleType.Size = New System.Drawing.Size(403, 20)
        Me.txtDefaultValidationRuleType.TabIndex = 5
        Me.txtDefaultValidationRuleType.Tag = ControlExtensionProperites6
        '
        'txtDefaultRuleEnforcementLevel
        '
        Me.txtDefaultRuleEnforcementLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultRuleEnforcementLevel.Location = New System.Drawing.Point(137, 17)
        Me.txtDefaultRuleEnforcementLevel.Name = "txtDefaultRuleEnforcementLevel"
        Me.txtDefaultRuleEnforcementLevel.ReadOnly = True
        Me.txtDefaultRuleEnforcementLevel.Size = New System.Drawing.Size(403, 20)
        Me.txtDefaultRuleEnforcementLevel.TabIndex = 4
        Me.txtDefaultRuleEnforcementLevel.Tag = ControlExtensionProperites7
        '
        'lblDefaultMessage
        '
        Me.lblDefaultMessage.AutoSize = True
        Me.lblDefaultMessage.Location = New System.Drawing.Point(7, 98)
        Me.lblDefaultMessage.Name = "lblDefaultMessage"
        Me.lblDefaultMessage.Size = New System.Drawing.Size(53, 13)
        Me.lblDefaultMessage.TabIndex = 3
        Me.lblDefaultMessage.Text = "Message:"
        '
        'lblDefaultRegularExpression
        '
        Me.lblDefaultRegularExpression.AutoSize = True
        Me.lblDefaultRegularExpression.Location = New System.Drawing.Point(7, 72)
        Me.lblDefaultRegularExpression.Name = "lblDefaultRegularExpression"
        Me.lblDefaultRegularExpression.Size = New System.Drawing.Size(101, 13)
        Me.lblDefaultRegularExpression.TabIndex = 2
        Me.lblDefaultRegularExpression.Text = "Regular Expression:"
        '
        'lblDefaultValidationRuleType
        '
        Me.lblDefaultValidationRuleType.AutoSize = True
        Me.lblDefaultValidationRuleType.Location = New System.Drawing.Point(6, 46)
        Me.lblDefaultValidationRuleType.Name = "lblDefaultValidationRuleType"
        Me.lblDefaultValidationRuleType.Size = New System.Drawing.Size(108, 13)
        Me.lblDefaultValidationRuleType.TabIndex = 1
        Me.lblDefaultValidationRuleType.Text = "Validation Rule Type:"
        '
        'lblDefaultRuleEnforcementLevel
        '
        Me.lblDefaultRuleEnforcementLevel.AutoSize = True
        Me.lblDefaultRuleEnforcementLevel.Location = New System.Drawing.Point(7, 20)
        Me.lblDefaultRuleEnforcementLevel.Name = "lblDefaultRuleEnforcementLevel"
        Me.lblDefaultRuleEnforcementLevel.Size = New System.Drawing.Size(124, 13)
        Me.lblDefaultRuleEnforcementLevel.TabIndex = 0
        Me.lblDefaultRuleEnforcementLevel.Text = "Rule Enforcement Level:"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(533, 2)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 1
        Me.FensalixTooltip1.Tooltip = Nothing
        '
        'fldMessage
        '
        Me.fldMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMessage.CaptionOverride = "Message"
        Me.fldMessage.Location = New System.Drawing.Point(2, 208)
        Me.fldMessage.Name = "fldMessage"
        Me.fldMessage.Size = New System.Drawing.Size(547, 23)
        Me.fldMessage.TabIndex = 5
        Me.fldMessage.Tag = ControlExtensionProperites8
        '
        'fldRegEx
        '
        Me.fldRegEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldRegEx.CaptionOverride = "Regular Expression"
        Me.fldRegEx.Location = New System.Drawing.Point(2, 182)
        Me.fldRegEx.Name = "fldRegEx"
        Me.fldRegEx.Size = New System.Drawing.Size(547, 23)
        Me.fldRegEx.TabIndex = 4
        Me.fldRegEx.Tag = ControlExtensionProperites9
        '
        'chkUseDefaultRegexValidation
        '
        Me.chkUseDefaultRegexValidation.Location = New System.Drawing.Point(6, 18)
        Me.chkUseDefaultRegexValidation.Name = "chkUseDefaultRegexValidation"
        Me.chkUseDefaultRegexValidation.Size = New System.Drawing.Size(84, 23)
        Me.chkUseDefaultRegexValidation.TabIndex = 1
        Me.chkUseDefaultRegexValidation.Tag = ControlExtensionProperites10
        Me.chkUseDefaultRegexValidation.Text = "Use Default"
        Me.chkUseDefaultRegexValidation.ToolTipText = "If checked then the default regular expression validation (if any) will be used f" & _
            "or this field"
        '
        'grpValidationRuleType
        '
        Me.grpValidationRuleType.BindableValue = Nothing
        Me.grpValidationRuleType.Controls.Add(Me.optRegexGoodFilter)
        Me.grpValidationRuleType.Controls.Add(Me.optRegexBadFilter)
        Me.grpValidationRuleType.Location = New System.Drawing.Point(186, 47)
        Me.grpValidationRuleType.Name = "grpValidationRuleType"
        Me.grpValidationRuleType.Size = New System.Drawing.Size(232, 129)
        Me.grpValidationRuleType.TabIndex = 3
        Me.grpValidationRuleType.Tag = ControlExtensionProperites11
        Me.grpValidationRuleType.Text = "Validation Rule Type"
        '
        'optRegexGoodFilter
        '
        Me.optRegexGoodFilter.Location = New System.Drawing.Point(6, 24)
        Me.optRegexGoodFilter.Name = "optRegexGoodFilter"
        Me.optRegexGoodFilter.Size = New System.Drawing.Size(206, 18)
        Me.optRegexGoodFilter.TabIndex = 0
        Me.optRegexGoodFilter.Tag = ControlExtensionProperites12
        Me.optRegexGoodFilter.Text = "Define a Filter to find the Valid data"
        Me.optRegexGoodFilter.ToolTipText = "Any data that does not match the regular expression will fail validation"
        '
        'optRegexBadFilter
        '
        Me.optRegexBadFilter.Location = New System.Drawing.Point(6, 48)
        Me.optRegexBadFilter.Name = "optRegexBadFilter"
        Me.optRegexBadFilter.Size = New System.Drawing.Size(206, 18)
        Me.optRegexBadFilter.TabIndex = 1
        Me.optRegexBadFilter.Tag = ControlExtensionProperites13
        Me.optRegexBadFilter.Text = "Define a Filter to find the Invalid data"
        Me.optRegexBadFilter.ToolTipText = "Any data that matches the regular expression will fail validation"
        '
        'grpEnforcementLevel
        '
        Me.grpEnforcementLevel.BindableValue = Nothing
        Me.grpEnforcementLevel.Controls.Add(Me.optRegexStrict)
        Me.grpEnforcementLevel.Controls.Add(Me.optRegexNotEnforced)
        Me.grpEnforcementLevel.Controls.Add(Me.optRegexOverridable)
        Me.grpEnforcementLevel.Controls.Add(Me.optRegexWarning)
        Me.grpEnforcementLevel.Location = New System.Drawing.Point(2, 47)
        Me.grpEnforcementLevel.Name = "grpEnforcementLevel"
        Me.grpEnforcementLevel.Size = New System.Drawing.Size(178, 129)
        Me.grpEnforcementLevel.TabIndex = 2
        Me.grpEnforcementLevel.Tag = ControlExtensionProperites14
        Me.grpEnforcementLevel.Text = "Rule Enforcement Level:"
        '
        'optRegexStrict
        '
        Me.optRegexStrict.Location = New System.Drawing.Point(15, 96)
        Me.optRegexStrict.Name = "optRegexStrict"
        Me.optRegexStrict.Size = New System.Drawing.Size(96, 18)
        Me.optRegexStrict.TabIndex = 3
        Me.optRegexStrict.Tag = ControlExtensionProperites15
        Me.optRegexStrict.Text = "Strictly Enforced"
        Me.optRegexStrict.ToolTipText = "The validation rule will prevent users saving invalid data."
        '
        'optRegexNotEnforced
        '
        Me.optRegexNotEnforced.Location = New System.Drawing.Point(15, 24)
        Me.optRegexNotEnforced.Name = "optRegexNotEnforced"
        Me.optRegexNotEnforced.Size = New System.Drawing.Size(140, 18)
        Me.optRegexNotEnforced.TabIndex = 0
        Me.optRegexNotEnforced.Tag = ControlExtensionProperites16
        Me.optRegexNotEnforced.Text = "Not enforced (turned off)"
        Me.optRegexNotEnforced.ToolTipText = "The validation rule will not be processed by the system"
        '
        'optRegexOverridable
        '
        Me.optRegexOverridable.Location = New System.Drawing.Point(15, 72)
        Me.optRegexOverridable.Name = "optRegexOverridable"
        Me.optRegexOverridable.Size = New System.Drawing.Size(73, 18)
        Me.optRegexOverridable.TabIndex = 2
        Me.optRegexOverridable.Tag = ControlExtensionProperites17
        Me.optRegexOverridable.Text = "Overridable"
        Me.optRegexOverridable.ToolTipText = "Behaves like a Warning for users that have permissions on the 'Override Validatio" & _
            "n Restrictions' action, otherwise behaves like a Strictly Enforced Rule"
        '
        'optRegexWarning
        '
        Me.optRegexWarning.Location = New System.Drawing.Point(15, 48)
        Me.optRegexWarning.Name = "optRegexWarning"
        Me.optRegexWarning.Size = New System.Drawing.Size(57, 18)
        Me.optRegexWarning.TabIndex = 1
        Me.optRegexWarning.Tag = ControlExtensionProperites18
        Me.optRegexWarning.Text = "Warning"
        Me.optRegexWarning.ToolTipText = "the Validation rule will generate a warning message, but the user will still be " & _
            "able to ignore the warnings and save the data."
        '
        'FENSALIXRegExValidationPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.grpDefaultValidation)
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.fldMessage)
        Me.Controls.Add(Me.fldRegEx)
        Me.Controls.Add(Me.chkUseDefaultRegexValidation)
        Me.Controls.Add(Me.grpValidationRuleType)
        Me.Controls.Add(Me.grpEnforcementLevel)
        Me.Controls.Add(Me.Label2)
        Me.Name = "FENSALIXRegExValidationPanel"
        Me.Size = New System.Drawing.Size(552, 388)
        CType(Me.grpDefaultValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultValidation.ResumeLayout(False)
        Me.grpDefaultValidation.PerformLayout()
        CType(Me.grpValidationRuleType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpValidationRuleType.ResumeLayout(False)
        CType(Me.grpEnforcementLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEnforcementLevel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkUseDefaultRegexValidation As TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents grpValidationRuleType As TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optRegexGoodFilter As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optRegexBadFilter As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents grpEnforcementLevel As TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optRegexStrict As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optRegexNotEnforced As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optRegexOverridable As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optRegexWarning As TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents fldRegEx As TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldMessage As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixTooltip1 As TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents grpDefaultValidation As TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents lblDefaultMessage As System.Windows.Forms.Label
    Friend WithEvents lblDefaultRegularExpression As System.Windows.Forms.Label
    Friend WithEvents lblDefaultValidationRuleType As System.Windows.Forms.Label
    Friend WithEvents lblDefaultRuleEnforcementLevel As System.Windows.Forms.Label
    Friend WithEvents txtDefaultMessage As TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents txtDefaultRegularExpression As TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents txtDefaultValidationRuleType As TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents txtDefaultRuleEnforcementLevel As TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label

End Class
