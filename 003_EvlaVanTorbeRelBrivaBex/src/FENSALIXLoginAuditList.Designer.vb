<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXLoginAuditList
  Inherits CCCbaseForm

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
    Me.FensalixLoginAuditGrid1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXLoginAuditGrid()
    Me.SuspendLayout()
    '
    'FensalixLoginAuditGrid1
    '
    Me.FensalixLoginAuditGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FensalixLoginAuditGrid1.Location = New System.Drawing.Point(6, 6)
    Me.FensalixLoginAuditGrid1.Name = "FensalixLoginAuditGrid1"
    Me.FensalixLoginAuditGrid1.Size = New System.Drawing.Size(725, 409)
    Me.FensalixLoginAuditGrid1.TabIndex = 0
    '
    'FENSALIXLoginAuditList
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(737, 421)
    Me.Controls.Add(Me.FensalixLoginAuditGrid1)
    Me.Name = "FENSALIXLoginAuditList"
    Me.Text = "Login Audit"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents FensalixLoginAuditGrid1 As TorbeRel.BrivaBex.FENSALIXLoginAuditGrid

End Class
