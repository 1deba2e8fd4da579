<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXUserPreferences
    Inherits CCCbaseDialogFormWithButtons

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDisplay = New Janus.Windows.UI.Tab.UITabPage()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.grpScaling = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.lblCustomScalingPercent = New System.Windows.Forms.Label()
        Me.CustomScalingTrackbar = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTrackbar()
        Me.optScalingNone = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optScalingCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optScalingDpi = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pagColours = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnPreview = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grpColours = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.clrHighlight = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblHighlight = New System.Windows.Forms.Label()
        Me.clrTabColourHighlight = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrControlHighlight = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblBackground = New System.Windows.Forms.Label()
        Me.clrTabTextColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblTabColour = New System.Windows.Forms.Label()
        Me.clrTabColour = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrWindowText = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblWindow = New System.Windows.Forms.Label()
        Me.clrWindow = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.clrControlText = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.lblControl = New System.Windows.Forms.Label()
        Me.clrControl = New EvlaVan.TorbeRel.BrivaBex.CCCColourPicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboColourScheme = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.pagOther = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.intPaddingForRows = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.chkUseNewStyleRHSForContextPanel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkUseNewStyleRHSForCommands = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkPlaySounds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.btnReset = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnApply = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.pagDisplay.SuspendLayout()
        CType(Me.grpScaling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScaling.SuspendLayout()
        Me.pagColours.SuspendLayout()
        CType(Me.grpColours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColours.SuspendLayout()
        Me.pagOther.SuspendLayout()
        Me.SuspendLayout()
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(545, 315)
        Me.FensalixTab1.TabIndex = 0
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDisplay, Me.pagColours, Me.pagOther})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'pagDisplay
        '
        Me.pagDisplay.Controls.Add(Me.lblNotes)
        Me.pagDisplay.Controls.Add(Me.grpScaling)
        Me.pagDisplay.Location = New System.Drawing.Point(1, 21)
        Me.pagDisplay.Name = "pagDisplay"
        Me.pagDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDisplay.Size = New System.Drawing.Size(543, 293)
        Me.pagDisplay.TabStop = True
        Me.pagDisplay.Text = "Display Settings"
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.Location = New System.Drawing.Point(11, 254)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(526, 30)
        Me.lblNotes.TabIndex = 1
        Me.lblNotes.Text = "NOTE: Changes to display settings will only be correctly applied at application s" &
    "tartup, you should restart the application after changing these settings..."
        '
        'grpScaling
        '
        Me.grpScaling.BackColor = System.Drawing.Color.Transparent
        Me.grpScaling.BindableValue = Nothing
        Me.grpScaling.Controls.Add(Me.lblCustomScalingPercent)
        Me.grpScaling.Controls.Add(Me.CustomScalingTrackbar)
        Me.grpScaling.Controls.Add(Me.optScalingNone)
        Me.grpScaling.Controls.Add(Me.optScalingCustom)
        Me.grpScaling.Controls.Add(Me.optScalingDpi)
        Me.grpScaling.Location = New System.Drawing.Point(6, 6)
        Me.grpScaling.Name = "grpScaling"
        Me.grpScaling.Size = New System.Drawing.Size(262, 128)
        Me.grpScaling.TabIndex = 0
        Me.grpScaling.Text = "Screen Scaling"
        '
        'lblCustomScalingPercent
        '
        Me.lblCustomScalingPercent.Location = New System.Drawing.Point(146, 111)
        Me.lblCustomScalingPercent.Name = "lblCustomScalingPercent"
        Me.lblCustomScalingPercent.Size = New System.Drawing.Size(41, 13)
        Me.lblCustomScalingPercent.TabIndex = 4
        Me.lblCustomScalingPercent.Text = "%"
        Me.lblCustomScalingPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CustomScalingTrackbar
        '
        Me.CustomScalingTrackbar.LargeChange = 25
        Me.CustomScalingTrackbar.Location = New System.Drawing.Point(87, 79)
        Me.CustomScalingTrackbar.Maximum = 200
        Me.CustomScalingTrackbar.Minimum = 75
        Me.CustomScalingTrackbar.Name = "CustomScalingTrackbar"
        Me.CustomScalingTrackbar.Size = New System.Drawing.Size(169, 29)
        Me.CustomScalingTrackbar.SmallChange = 5
        Me.CustomScalingTrackbar.TabIndex = 3
        Me.CustomScalingTrackbar.Value = 75
        '
        'optScalingNone
        '
        Me.optScalingNone.Location = New System.Drawing.Point(15, 21)
        Me.optScalingNone.Name = "optScalingNone"
        Me.optScalingNone.Size = New System.Drawing.Size(70, 23)
        Me.optScalingNone.TabIndex = 0
        Me.optScalingNone.Tag = "0"
        Me.optScalingNone.Text = "None"
        '
        'optScalingCustom
        '
        Me.optScalingCustom.Location = New System.Drawing.Point(15, 79)
        Me.optScalingCustom.Name = "optScalingCustom"
        Me.optScalingCustom.Size = New System.Drawing.Size(70, 23)
        Me.optScalingCustom.TabIndex = 2
        Me.optScalingCustom.Tag = "2"
        Me.optScalingCustom.Text = "Custom"
        '
        'optScalingDpi
        '
        Me.optScalingDpi.Location = New System.Drawing.Point(15, 50)
        Me.optScalingDpi.Name = "optScalingDpi"
        Me.optScalingDpi.Size = New System.Drawing.Size(241, 23)
        Me.optScalingDpi.TabIndex = 1
        Me.optScalingDpi.Tag = "1"
        Me.optScalingDpi.Text = "DPI (Scale based on Windows DPI settings)"
        '
        'pagColours
        '
        Me.pagColours.Controls.Add(Me.btnPreview)
        Me.pagColours.Controls.Add(Me.grpColours)
        Me.pagColours.Controls.Add(Me.Label1)
        Me.pagColours.Controls.Add(Me.cboColourScheme)
        Me.pagColours.Location = New System.Drawing.Point(1, 21)
        Me.pagColours.Name = "pagColours"
        Me.pagColours.Padding = New System.Windows.Forms.Padding(3)
        Me.pagColours.Size = New System.Drawing.Size(543, 293)
        Me.pagColours.TabStop = True
        Me.pagColours.Text = "Colours"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(22, 208)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 14
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.ToolTipText = "Apply colours to this form as a preview"
        '
        'grpColours
        '
        Me.grpColours.BackColor = System.Drawing.Color.Transparent
        Me.grpColours.BindableValue = Nothing
        Me.grpColours.Controls.Add(Me.clrHighlight)
        Me.grpColours.Controls.Add(Me.lblHighlight)
        Me.grpColours.Controls.Add(Me.clrTabColourHighlight)
        Me.grpColours.Controls.Add(Me.clrControlHighlight)
        Me.grpColours.Controls.Add(Me.lblText)
        Me.grpColours.Controls.Add(Me.lblBackground)
        Me.grpColours.Controls.Add(Me.clrTabTextColour)
        Me.grpColours.Controls.Add(Me.lblTabColour)
        Me.grpColours.Controls.Add(Me.clrTabColour)
        Me.grpColours.Controls.Add(Me.clrWindowText)
        Me.grpColours.Controls.Add(Me.lblWindow)
        Me.grpColours.Controls.Add(Me.clrWindow)
        Me.grpColours.Controls.Add(Me.clrControlText)
        Me.grpColours.Controls.Add(Me.lblControl)
        Me.grpColours.Controls.Add(Me.clrControl)
        Me.grpColours.Location = New System.Drawing.Point(22, 44)
        Me.grpColours.Name = "grpColours"
        Me.grpColours.Size = New System.Drawing.Size(495, 158)
        Me.grpColours.TabIndex = 13
        Me.grpColours.Text = "Colours"
        '
        'clrHighlight
        '
        Me.clrHighlight.BackColor = System.Drawing.Color.Transparent
        Me.clrHighlight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrHighlight.Location = New System.Drawing.Point(362, 72)
        Me.clrHighlight.Name = "clrHighlight"
        Me.clrHighlight.Size = New System.Drawing.Size(115, 32)
        Me.clrHighlight.TabIndex = 28
        Me.clrHighlight.Value = Nothing
        '
        'lblHighlight
        '
        Me.lblHighlight.AutoSize = True
        Me.lblHighlight.BackColor = System.Drawing.Color.Transparent
        Me.lblHighlight.Location = New System.Drawing.Point(393, 17)
        Me.lblHighlight.Name = "lblHighlight"
        Me.lblHighlight.Size = New System.Drawing.Size(48, 13)
        Me.lblHighlight.TabIndex = 27
        Me.lblHighlight.Text = "Highlight"
        '
        'clrTabColourHighlight
        '
        Me.clrTabColourHighlight.BackColor = System.Drawing.Color.Transparent
        Me.clrTabColourHighlight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTabColourHighlight.Location = New System.Drawing.Point(362, 110)
        Me.clrTabColourHighlight.Name = "clrTabColourHighlight"
        Me.clrTabColourHighlight.Size = New System.Drawing.Size(115, 32)
        Me.clrTabColourHighlight.TabIndex = 26
        Me.clrTabColourHighlight.Value = Nothing
        '
        'clrControlHighlight
        '
        Me.clrControlHighlight.BackColor = System.Drawing.Color.Transparent
        Me.clrControlHighlight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrControlHighlight.Location = New System.Drawing.Point(362, 34)
        Me.clrControlHighlight.Name = "clrControlHighlight"
        Me.clrControlHighlight.Size = New System.Drawing.Size(115, 32)
        Me.clrControlHighlight.TabIndex = 24
        Me.clrControlHighlight.Value = Nothing
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Location = New System.Drawing.Point(282, 17)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(29, 13)
        Me.lblText.TabIndex = 23
        Me.lblText.Text = "Text"
        '
        'lblBackground
        '
        Me.lblBackground.AutoSize = True
        Me.lblBackground.BackColor = System.Drawing.Color.Transparent
        Me.lblBackground.Location = New System.Drawing.Point(143, 18)
        Me.lblBackground.Name = "lblBackground"
        Me.lblBackground.Size = New System.Drawing.Size(63, 13)
        Me.lblBackground.TabIndex = 22
        Me.lblBackground.Text = "Background"
        '
        'clrTabTextColour
        '
        Me.clrTabTextColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTabTextColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTabTextColour.Location = New System.Drawing.Point(241, 110)
        Me.clrTabTextColour.Name = "clrTabTextColour"
        Me.clrTabTextColour.Size = New System.Drawing.Size(115, 32)
        Me.clrTabTextColour.TabIndex = 21
        Me.clrTabTextColour.Value = Nothing
        '
        'lblTabColour
        '
        Me.lblTabColour.AutoSize = True
        Me.lblTabColour.BackColor = System.Drawing.Color.Transparent
        Me.lblTabColour.Location = New System.Drawing.Point(10, 120)
        Me.lblTabColour.Name = "lblTabColour"
        Me.lblTabColour.Size = New System.Drawing.Size(63, 13)
        Me.lblTabColour.TabIndex = 20
        Me.lblTabColour.Text = "Tab Colour:"
        '
        'clrTabColour
        '
        Me.clrTabColour.BackColor = System.Drawing.Color.Transparent
        Me.clrTabColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrTabColour.Location = New System.Drawing.Point(120, 110)
        Me.clrTabColour.Name = "clrTabColour"
        Me.clrTabColour.Size = New System.Drawing.Size(115, 32)
        Me.clrTabColour.TabIndex = 19
        Me.clrTabColour.Value = Nothing
        '
        'clrWindowText
        '
        Me.clrWindowText.BackColor = System.Drawing.Color.Transparent
        Me.clrWindowText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrWindowText.Location = New System.Drawing.Point(241, 72)
        Me.clrWindowText.Name = "clrWindowText"
        Me.clrWindowText.Size = New System.Drawing.Size(115, 32)
        Me.clrWindowText.TabIndex = 18
        Me.clrWindowText.Value = Nothing
        '
        'lblWindow
        '
        Me.lblWindow.AutoSize = True
        Me.lblWindow.BackColor = System.Drawing.Color.Transparent
        Me.lblWindow.Location = New System.Drawing.Point(10, 82)
        Me.lblWindow.Name = "lblWindow"
        Me.lblWindow.Size = New System.Drawing.Size(49, 13)
        Me.lblWindow.TabIndex = 17
        Me.lblWindow.Text = "Window:"
        '
        'clrWindow
        '
        Me.clrWindow.BackColor = System.Drawing.Color.Transparent
        Me.clrWindow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrWindow.Location = New System.Drawing.Point(120, 72)
        Me.clrWindow.Name = "clrWindow"
        Me.clrWindow.Size = New System.Drawing.Size(115, 32)
        Me.clrWindow.TabIndex = 16
        Me.clrWindow.Value = Nothing
        '
        'clrControlText
        '
        Me.clrControlText.BackColor = System.Drawing.Color.Transparent
        Me.clrControlText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrControlText.Location = New System.Drawing.Point(241, 34)
        Me.clrControlText.Name = "clrControlText"
        Me.clrControlText.Size = New System.Drawing.Size(115, 32)
        Me.clrControlText.TabIndex = 15
        Me.clrControlText.Value = Nothing
        '
        'lblControl
        '
        Me.lblControl.AutoSize = True
        Me.lblControl.BackColor = System.Drawing.Color.Transparent
        Me.lblControl.Location = New System.Drawing.Point(10, 44)
        Me.lblControl.Name = "lblControl"
        Me.lblControl.Size = New System.Drawing.Size(46, 13)
        Me.lblControl.TabIndex = 14
        Me.lblControl.Text = "Control:"
        '
        'clrControl
        '
        Me.clrControl.BackColor = System.Drawing.Color.Transparent
        Me.clrControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clrControl.Location = New System.Drawing.Point(120, 34)
        Me.clrControl.Name = "clrControl"
        Me.clrControl.Size = New System.Drawing.Size(115, 32)
        Me.clrControl.TabIndex = 13
        Me.clrControl.Value = Nothing
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(19, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Colour Scheme"
        '
        'cboColourScheme
        '
        Me.cboColourScheme.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboColourScheme.Location = New System.Drawing.Point(129, 17)
        Me.cboColourScheme.MaxDropDownItems = 16
        Me.cboColourScheme.Name = "cboColourScheme"
        Me.cboColourScheme.Size = New System.Drawing.Size(135, 21)
        Me.cboColourScheme.TabIndex = 0
        '
        'pagOther
        '
        Me.pagOther.Controls.Add(Me.FensalixTooltip1)
        Me.pagOther.Controls.Add(Me.Label2)
        Me.pagOther.Controls.Add(Me.intPaddingForRows)
        Me.pagOther.Controls.Add(Me.chkUseNewStyleRHSForContextPanel)
        Me.pagOther.Controls.Add(Me.chkUseNewStyleRHSForCommands)
        Me.pagOther.Controls.Add(Me.chkPlaySounds)
        Me.pagOther.Location = New System.Drawing.Point(1, 21)
        Me.pagOther.Name = "pagOther"
        Me.pagOther.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOther.Size = New System.Drawing.Size(543, 293)
        Me.pagOther.TabStop = True
        Me.pagOther.Text = "Other Settings"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(20, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Padding for Grid Rows"
        '
        'intPaddingForRows
        '
        Me.intPaddingForRows.Location = New System.Drawing.Point(154, 107)
        Me.intPaddingForRows.Maximum = 10
        Me.intPaddingForRows.Name = "intPaddingForRows"
        Me.intPaddingForRows.Size = New System.Drawing.Size(55, 21)
        Me.intPaddingForRows.TabIndex = 6
        Me.intPaddingForRows.Value = 6
        '
        'chkUseNewStyleRHSForContextPanel
        '
        Me.chkUseNewStyleRHSForContextPanel.BackColor = System.Drawing.Color.Transparent
        Me.chkUseNewStyleRHSForContextPanel.Location = New System.Drawing.Point(19, 78)
        Me.chkUseNewStyleRHSForContextPanel.Name = "chkUseNewStyleRHSForContextPanel"
        Me.chkUseNewStyleRHSForContextPanel.Size = New System.Drawing.Size(166, 23)
        Me.chkUseNewStyleRHSForContextPanel.TabIndex = 2
        Me.chkUseNewStyleRHSForContextPanel.Text = "Use RHS for Context Panel"
        '
        'chkUseNewStyleRHSForCommands
        '
        Me.chkUseNewStyleRHSForCommands.BackColor = System.Drawing.Color.Transparent
        Me.chkUseNewStyleRHSForCommands.Location = New System.Drawing.Point(19, 49)
        Me.chkUseNewStyleRHSForCommands.Name = "chkUseNewStyleRHSForCommands"
        Me.chkUseNewStyleRHSForCommands.Size = New System.Drawing.Size(166, 23)
        Me.chkUseNewStyleRHSForCommands.TabIndex = 1
        Me.chkUseNewStyleRHSForCommands.Text = "Use RHS For OK Button"
        '
        'chkPlaySounds
        '
        Me.chkPlaySounds.BackColor = System.Drawing.Color.Transparent
        Me.chkPlaySounds.Location = New System.Drawing.Point(19, 20)
        Me.chkPlaySounds.Name = "chkPlaySounds"
        Me.chkPlaySounds.Size = New System.Drawing.Size(166, 23)
        Me.chkPlaySounds.TabIndex = 0
        Me.chkPlaySounds.Text = "Play System Sounds"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(9, 328)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(96, 32)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "Reset All"
        Me.btnReset.ToolTipText = "Reset all user preferences for all tabs (Also including some settings such as scr" &
    "een and panel locations not shown here)"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(251, 327)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(96, 32)
        Me.btnApply.TabIndex = 3
        Me.btnApply.Text = "Apply"
        Me.btnApply.ToolTipText = "Save Settings and Apply Changes without Closing this Form"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(172, 83)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 22
        Me.FensalixTooltip1.Tooltip = "Will need to restart to see this"
        '
        'FENSALIXUserPreferences
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(557, 365)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.FensalixTab1)
        Me.Controls.Add(Me.btnApply)
        Me.Name = "FENSALIXUserPreferences"
        Me.Text = "User Preferences"
        Me.Controls.SetChildIndex(Me.btnApply, 0)
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        Me.Controls.SetChildIndex(Me.btnReset, 0)
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.pagDisplay.ResumeLayout(False)
        CType(Me.grpScaling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScaling.ResumeLayout(False)
        Me.pagColours.ResumeLayout(False)
        Me.pagColours.PerformLayout()
        CType(Me.grpColours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColours.ResumeLayout(False)
        Me.grpColours.PerformLayout()
        Me.pagOther.ResumeLayout(False)
        Me.pagOther.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FensalixTab1 As FENSALIXTab
    Friend WithEvents pagDisplay As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpScaling As FENSALIXGroupBox
    Friend WithEvents optScalingNone As FENSALIXRadioButton
    Friend WithEvents optScalingCustom As FENSALIXRadioButton
    Friend WithEvents optScalingDpi As FENSALIXRadioButton
    Friend WithEvents CustomScalingTrackbar As FENSALIXTrackbar
    Friend WithEvents lblNotes As Label
    Friend WithEvents lblCustomScalingPercent As Label
    Friend WithEvents pagOther As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents chkPlaySounds As FENSALIXCheckBox
    Friend WithEvents pagColours As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents cboColourScheme As FENSALIXComboBox
    Friend WithEvents grpColours As FENSALIXGroupBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblBackground As System.Windows.Forms.Label
    Friend WithEvents clrTabTextColour As FENSALIXColourPicker
    Friend WithEvents lblTabColour As System.Windows.Forms.Label
    Friend WithEvents clrTabColour As FENSALIXColourPicker
    Friend WithEvents clrWindowText As FENSALIXColourPicker
    Friend WithEvents lblWindow As System.Windows.Forms.Label
    Friend WithEvents clrWindow As FENSALIXColourPicker
    Friend WithEvents clrControlText As FENSALIXColourPicker
    Friend WithEvents lblControl As System.Windows.Forms.Label
    Friend WithEvents clrControl As FENSALIXColourPicker
    Friend WithEvents lblHighlight As System.Windows.Forms.Label
    Friend WithEvents clrTabColourHighlight As FENSALIXColourPicker
    Friend WithEvents clrControlHighlight As FENSALIXColourPicker
    Friend WithEvents clrHighlight As FENSALIXColourPicker
    Friend WithEvents btnReset As FENSALIXButton
    Friend WithEvents btnPreview As FENSALIXButton
    Friend WithEvents btnApply As FENSALIXButton
    Friend WithEvents chkUseNewStyleRHSForCommands As FENSALIXCheckBox
    Friend WithEvents chkUseNewStyleRHSForContextPanel As FENSALIXCheckBox
    Friend WithEvents Label2 As Label
    Public WithEvents intPaddingForRows As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
End Class
