<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaFormForText
    Inherits CCCbaseCriteriaForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.lblLike = New System.Windows.Forms.Label()
        Me.optBlank = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtStartsWith = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optStartsWith = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtLike = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optLike = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtContaining = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtExactMatch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optContaining = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optExactMatch = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(5, 429)
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixGroupBox1.BindableValue = New Integer?()
        Me.FensalixGroupBox1.Controls.Add(Me.lblLike)
        Me.FensalixGroupBox1.Controls.Add(Me.optBlank)
        Me.FensalixGroupBox1.Controls.Add(Me.txtStartsWith)
        Me.FensalixGroupBox1.Controls.Add(Me.optStartsWith)
        Me.FensalixGroupBox1.Controls.Add(Me.txtLike)
        Me.FensalixGroupBox1.Controls.Add(Me.optLike)
        Me.FensalixGroupBox1.Controls.Add(Me.txtContaining)
        Me.FensalixGroupBox1.Controls.Add(Me.txtExactMatch)
        Me.FensalixGroupBox1.Controls.Add(Me.optContaining)
        Me.FensalixGroupBox1.Controls.Add(Me.optExactMatch)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(472, 225)
        Me.FensalixGroupBox1.TabIndex = 1001
        Me.FensalixGroupBox1.Text = "Show Data"
        '
        'lblLike
        '
        Me.lblLike.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLike.Location = New System.Drawing.Point(147, 189)
        Me.lblLike.Name = "lblLike"
        Me.lblLike.Size = New System.Drawing.Size(290, 28)
        Me.lblLike.TabIndex = 14
        Me.lblLike.Text = "NOTE: You can use wildcards. * matches any number of characters, ? matches a sin" & _
    "gle character."
        '
        'optBlank
        '
        Me.optBlank.Location = New System.Drawing.Point(18, 53)
        Me.optBlank.Name = "optBlank"
        Me.optBlank.Size = New System.Drawing.Size(107, 23)
        Me.optBlank.TabIndex = 13
        Me.optBlank.Tag = ControlExtensionProperites1
        Me.optBlank.Text = "Blank"
        '
        'txtStartsWith
        '
        Me.txtStartsWith.Location = New System.Drawing.Point(147, 127)
        Me.txtStartsWith.Name = "txtStartsWith"
        Me.txtStartsWith.Size = New System.Drawing.Size(287, 21)
        Me.txtStartsWith.TabIndex = 12
        '
        'optStartsWith
        '
        Me.optStartsWith.Location = New System.Drawing.Point(18, 126)
        Me.optStartsWith.Name = "optStartsWith"
        Me.optStartsWith.Size = New System.Drawing.Size(107, 23)
        Me.optStartsWith.TabIndex = 11
        Me.optStartsWith.Tag = ControlExtensionProperites2
        Me.optStartsWith.Text = "Starting with"
        '
        'txtLike
        '
        Me.txtLike.Location = New System.Drawing.Point(147, 168)
        Me.txtLike.Name = "txtLike"
        Me.txtLike.Size = New System.Drawing.Size(287, 21)
        Me.txtLike.TabIndex = 10
        '
        'optLike
        '
        Me.optLike.Location = New System.Drawing.Point(18, 167)
        Me.optLike.Name = "optLike"
        Me.optLike.Size = New System.Drawing.Size(107, 23)
        Me.optLike.TabIndex = 9
        Me.optLike.Tag = ControlExtensionProperites3
        Me.optLike.Text = "Like"
        '
        'txtContaining
        '
        Me.txtContaining.Location = New System.Drawing.Point(147, 88)
        Me.txtContaining.Name = "txtContaining"
        Me.txtContaining.Size = New System.Drawing.Size(287, 21)
        Me.txtContaining.TabIndex = 8
        '
        'txtExactMatch
        '
        Me.txtExactMatch.Location = New System.Drawing.Point(147, 21)
        Me.txtExactMatch.Name = "txtExactMatch"
        Me.txtExactMatch.Size = New System.Drawing.Size(287, 21)
        Me.txtExactMatch.TabIndex = 7
        '
        'optContaining
        '
        Me.optContaining.Location = New System.Drawing.Point(18, 87)
        Me.optContaining.Name = "optContaining"
        Me.optContaining.Size = New System.Drawing.Size(107, 23)
        Me.optContaining.TabIndex = 6
        Me.optContaining.Tag = ControlExtensionProperites4
        Me.optContaining.Text = "Containing Text"
        '
        'optExactMatch
        '
        Me.optExactMatch.Checked = True
        Me.optExactMatch.Location = New System.Drawing.Point(18, 20)
        Me.optExactMatch.Name = "optExactMatch"
        Me.optExactMatch.Size = New System.Drawing.Size(107, 23)
        Me.optExactMatch.TabIndex = 5
        Me.optExactMatch.TabStop = True
        Me.optExactMatch.Tag = ControlExtensionProperites5
        Me.optExactMatch.Text = "Exactly matching"
        '
        'FENSALIXCriteriaFormForText
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 318)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Name = "FENSALIXCriteriaFormForText"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.FensalixGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FensalixGroupBox1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents optContaining As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optExactMatch As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optBlank As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents txtStartsWith As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents optStartsWith As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents txtLike As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents optLike As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents txtContaining As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents txtExactMatch As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents lblLike As System.Windows.Forms.Label

End Class
