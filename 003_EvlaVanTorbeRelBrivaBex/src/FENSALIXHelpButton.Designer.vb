Partial Class FENSALIXHelpButton
    Inherits CCCbaseUserControl

    Friend WithEvents btnHelp As FENSALIXButton
    Private Sub InitializeComponent()
        Me.btnHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Location = New System.Drawing.Point(1, 1)
        Me.btnHelp.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnHelp.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(67, 26)
        Me.btnHelp.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnHelp.TabIndex = 0
        Me.btnHelp.Text = "Help..."
        Me.btnHelp.ToolTipText = "Open Help..."
        '
        'FENSALIXHelpButton
        '
        Me.Controls.Add(Me.btnHelp)
        Me.MaximumSize = New System.Drawing.Size(100, 28)
        Me.MinimumSize = New System.Drawing.Size(70, 28)
        Me.Name = "FENSALIXHelpButton"
        Me.Size = New System.Drawing.Size(70, 28)
        Me.ResumeLayout(False)

    End Sub

End Class
