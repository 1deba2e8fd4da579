<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDashboardTemplate_CopyTo
    Inherits FENSALIXBaseDialogForm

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
        Me.FensalixDashboardUserSelection1 = New FENSALIXDashboardUserSelection()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnClose = New FENSALIXButton()
        Me.btnCopyTo = New FENSALIXButton()
        Me.SuspendLayout()
        '
        'FensalixDashboardUserSelection1
        '
        Me.FensalixDashboardUserSelection1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixDashboardUserSelection1.Location = New System.Drawing.Point(6, 34)
        Me.FensalixDashboardUserSelection1.Name = "FensalixDashboardUserSelection1"
        Me.FensalixDashboardUserSelection1.Size = New System.Drawing.Size(572, 283)
        Me.FensalixDashboardUserSelection1.TabIndex = 1001
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(7, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(301, 13)
        Me.lblTitle.TabIndex = 1002
        Me.lblTitle.Text = "Select the users you wish to copy the selected dashboard to."
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(482, 323)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 1003
        Me.btnClose.Text = "&Close"
        '
        'btnCopyTo
        '
        Me.btnCopyTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyTo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCopyTo.Image = My.Resources.Resources.dashboard_copyto
        Me.btnCopyTo.Location = New System.Drawing.Point(480, 276)
        Me.btnCopyTo.Name = "btnCopyTo"
        Me.btnCopyTo.Size = New System.Drawing.Size(96, 32)
        Me.btnCopyTo.TabIndex = 1004
        Me.btnCopyTo.Text = "Copy &To"
        '
        'FENSALIXDashboardTemplate_CopyTo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.btnCopyTo)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.FensalixDashboardUserSelection1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "FENSALIXDashboardTemplate_CopyTo"
        Me.Text = "Copy Dashboard Template To ..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FensalixDashboardUserSelection1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXDashboardUserSelection
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnClose As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCopyTo As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
End Class
