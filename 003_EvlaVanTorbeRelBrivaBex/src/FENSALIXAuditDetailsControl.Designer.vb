<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditDetailsControl
    Inherits BrivaBex.CCCbaseSystemUserControl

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
        Me.lblAuditTrail = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblAuditImage = New BrivaBex.FENSALIXTooltip()
        Me.SuspendLayout()
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblAuditTrail.AutoEllipsis = True
        Me.lblAuditTrail.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblAuditTrail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAuditTrail.Location = New System.Drawing.Point(31, 0)
        Me.lblAuditTrail.Margin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.lblAuditTrail.Name = "lblAuditTrail"
        Me.lblAuditTrail.Size = New System.Drawing.Size(435, 47)
        Me.lblAuditTrail.TabIndex = 15
        Me.lblAuditTrail.Text = "Created By:"
        Me.lblAuditTrail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'lblAuditImage
        '
        Me.lblAuditImage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAuditImage.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblAuditImage.Location = New System.Drawing.Point(7, 15)
        Me.lblAuditImage.Margin = New System.Windows.Forms.Padding(10)
        Me.lblAuditImage.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblAuditImage.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblAuditImage.Name = "lblAuditImage"
        Me.lblAuditImage.Size = New System.Drawing.Size(18, 18)
        Me.lblAuditImage.TabIndex = 17
        Me.lblAuditImage.Tooltip = Nothing
        '
        'FENSALIXAuditDetailsControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lblAuditTrail)
        Me.Controls.Add(Me.lblAuditImage)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FENSALIXAuditDetailsControl"
        Me.Size = New System.Drawing.Size(466, 47)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAuditTrail As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblAuditImage As BrivaBex.FENSALIXTooltip

End Class
