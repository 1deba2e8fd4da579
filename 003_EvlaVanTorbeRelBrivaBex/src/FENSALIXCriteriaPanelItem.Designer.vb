<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaPanelItem
    Inherits CCCbaseSystemUserControl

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Me.btnIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnCollapseExpand = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnClear = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.btnHeading = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.SuspendLayout()
        '
        'btnIcon
        '
        Me.btnIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIcon.Appearance = CType(4, Janus.Windows.UI.Appearance)
        Me.btnIcon.BackColor = System.Drawing.Color.Transparent
        Me.btnIcon.FlatBorderColor = System.Drawing.Color.Transparent
        Me.btnIcon.HighlightActiveButton = False
        Me.btnIcon.ImageHorizontalAlignment = CType(1, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.btnIcon.Location = New System.Drawing.Point(274, 3)
        Me.btnIcon.Name = "btnIcon"
        Me.btnIcon.ShowFocusRectangle = False
        Me.btnIcon.Size = New System.Drawing.Size(19, 18)
        Me.btnIcon.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnIcon.StateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnIcon.StateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.InactiveCaption
        Me.btnIcon.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.btnIcon.TabIndex = 5
        Me.btnIcon.UseThemes = False
        '
        'btnCollapseExpand
        '
        Me.btnCollapseExpand.Appearance = CType(4, Janus.Windows.UI.Appearance)
        Me.btnCollapseExpand.BackColor = System.Drawing.Color.Transparent
        Me.btnCollapseExpand.FlatBorderColor = System.Drawing.Color.Transparent
        Me.btnCollapseExpand.HighlightActiveButton = False
        Me.btnCollapseExpand.ImageHorizontalAlignment = CType(1, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.btnCollapseExpand.Location = New System.Drawing.Point(5, 6)
        Me.btnCollapseExpand.Name = "btnCollapseExpand"
        Me.btnCollapseExpand.ShowFocusRectangle = False
        Me.btnCollapseExpand.Size = New System.Drawing.Size(15, 15)
        Me.btnCollapseExpand.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCollapseExpand.StateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnCollapseExpand.StateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.InactiveCaption
        Me.btnCollapseExpand.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.btnCollapseExpand.TabIndex = 3
        Me.btnCollapseExpand.ToolTipText = "Click to Collapse/Expand criteria items"
        Me.btnCollapseExpand.UseThemes = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Appearance = CType(4, Janus.Windows.UI.Appearance)
        Me.btnClear.BackColor = System.Drawing.Color.Transparent
        Me.btnClear.FlatBorderColor = System.Drawing.Color.Transparent
        Me.btnClear.HighlightActiveButton = False
        Me.btnClear.ImageHorizontalAlignment = CType(1, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.btnClear.Location = New System.Drawing.Point(292, 2)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.ShowFocusRectangle = False
        Me.btnClear.Size = New System.Drawing.Size(19, 20)
        Me.btnClear.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnClear.StateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnClear.StateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.InactiveCaption
        Me.btnClear.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.btnClear.TabIndex = 2
        Me.btnClear.ToolTipText = "Click to clear criteria"
        Me.btnClear.UseThemes = False
        '
        'btnHeading
        '
        Me.btnHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHeading.Appearance = CType(1, Janus.Windows.UI.Appearance)
        Me.btnHeading.FlatBorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.btnHeading.HighlightActiveButton = False
        Me.btnHeading.ImageHorizontalAlignment = CType(5, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.btnHeading.Location = New System.Drawing.Point(0, 0)
        Me.btnHeading.Name = "btnHeading"
        Me.btnHeading.ShowFocusRectangle = False
        Me.btnHeading.Size = New System.Drawing.Size(314, 28)
        Me.btnHeading.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnHeading.StateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnHeading.StateStyles.FormatStyle.BackColorGradient = System.Drawing.SystemColors.InactiveCaption
        Me.btnHeading.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.btnHeading.TabIndex = 0
        Me.btnHeading.Tag = ControlExtensionProperites1
        Me.btnHeading.Text = "        Criteria Name"
        Me.btnHeading.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnHeading.UseThemes = False
        '
        'FENSALIXCriteriaPanelItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.btnIcon)
        Me.Controls.Add(Me.btnCollapseExpand)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnHeading)
        Me.DoubleBuffered = True
        Me.Name = "FENSALIXCriteriaPanelItem"
        Me.Size = New System.Drawing.Size(314, 34)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHeading As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnClear As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCollapseExpand As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnIcon As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton

End Class
