<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXExpressionField
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseSystemUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtExpression As Janus.Windows.GridEX.EditControls.EditBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtExpression = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.SuspendLayout()
        '
        'txtExpression
        '
        Me.txtExpression.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpression.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.txtExpression.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtExpression.ButtonText = "..."
        Me.txtExpression.Location = New System.Drawing.Point(0, 0)
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Size = New System.Drawing.Size(160, 20)
        Me.txtExpression.TabIndex = 0
        Me.txtExpression.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'FENSALIXExpressionField
        '
        Me.Controls.Add(Me.txtExpression)
        Me.Name = "FENSALIXExpressionField"
        Me.Size = New System.Drawing.Size(160, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
