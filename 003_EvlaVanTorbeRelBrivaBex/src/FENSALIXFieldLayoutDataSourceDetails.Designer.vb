<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFieldLayoutDataSourceDetails
    Inherits CCCbaseDetailsForm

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
        Me.ctl = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFieldLayoutControl()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 409)
        Me.DetailsToolbar.Size = New System.Drawing.Size(700, 38)
        '
        'ctl
        '
        Me.ctl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctl.AutoScroll = True
        Me.ctl.BackColor = System.Drawing.SystemColors.Window
        Me.ctl.Location = New System.Drawing.Point(6, 6)
        Me.ctl.Name = "ctl"
        Me.ctl.Size = New System.Drawing.Size(697, 397)
        Me.ctl.TabIndex = 1
        '
        'FENSALIXFieldLayoutDataSourceDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(706, 450)
        Me.Controls.Add(Me.ctl)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXFieldLayoutDataSourceDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCFIeldLayoutDataSourceDetails"
        Me.Controls.SetChildIndex(Me.ctl, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctl As EvlaVan.TorbeRel.BrivaBex.FENSALIXFieldLayoutControl
End Class
