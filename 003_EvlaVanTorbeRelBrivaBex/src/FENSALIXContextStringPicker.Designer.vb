<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXContextStringPicker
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
        Me.btnChange = New FENSALIXButton()
        Me.txtViewContext = New FENSALIXEditBox()
        Me.SuspendLayout()
        '
        'btnChange
        '
        Me.btnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChange.Location = New System.Drawing.Point(296, 0)
        Me.btnChange.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnChange.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(68, 26)
        Me.btnChange.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnChange.TabIndex = 5
        Me.btnChange.Text = "Change..."
        '
        'txtViewContext
        '
        Me.txtViewContext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtViewContext.Location = New System.Drawing.Point(0, 3)
        Me.txtViewContext.Name = "txtViewContext"
        Me.txtViewContext.Size = New System.Drawing.Size(290, 20)
        Me.txtViewContext.TabIndex = 3
        Me.txtViewContext.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'FENSALIXContextStringPicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.txtViewContext)
        Me.Name = "FENSALIXContextStringPicker"
        Me.Size = New System.Drawing.Size(364, 28)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtViewContext As FENSALIXEditBox
    Friend WithEvents btnChange As FENSALIXButton
End Class
